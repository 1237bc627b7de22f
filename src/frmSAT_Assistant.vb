' Builds, runs, grades and replays timed multiple-choice maths tests on one form. The current test
' lives in shared slot arrays indexed from 1 to the problem count. Preparing a test picks problem
' IDs and correct answers from the MySQL database, either per level or per randomly drawn topic;
' GenerateTest then downloads each problem and its five answer images and stacks one panel per
' problem inside pnlTestPanel. Starting the test runs a polling loop that pumps events, makes the
' panel scrolled into view the active one, times it, beeps at level thresholds and notes when an
' option is picked, until time runs out or Stop is clicked. CorrectAnswers then colours the
' options, saves a session with its answered problems and refreshes the session list, from which
' the All and Failed buttons rebuild a read-only view of a past session.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Net
Imports System.Threading

''' <summary>
''' The shared arrays below are sized 0 to 100 and used from index 1, so a test holds at most 100
''' problems, and slot n of each array describes the same problem.
''' </summary>
Public Class frmSAT_Assistant

    ''' <summary>
    ''' Numbered header of each problem panel. Its colours double as state: black text on LightGreen
    ''' marks an answered problem, and blue text marks an unanswered one.
    ''' </summary>
    Public Shared ProblemLabel(0 To 100) As Label
    Public Shared TestType(0 To 1) As String
    ''' <summary>
    ''' Five options per problem, columns 0 to 4 for A to E. The third character of each option's
    ''' Text is the letter that grading compares with Correct_Answer.
    ''' </summary>
    Public Shared MultChoiceRadioButton(0 To 100, 0 To 4) As RadioButton
    ''' <summary>
    ''' Per-problem checkbox that the test loop ticks once an option is chosen; unticking it on the
    ''' active problem clears the choice.
    ''' </summary>
    Public Shared BlankAnswers(0 To 100) As CheckBox
    ''' <summary>
    ''' Problem and topic IDs per slot. Together with the test type they form the path of the
    ''' problem picture and its five answer pictures.
    ''' </summary>
    Public Shared Array_Problem_ID(0 To 100) As Integer
    Public Shared Array_TopicID(0 To 100) As Integer
    Public Shared CorrectLabel(0 To 100) As Label
    Public Shared PictureBox(0 To 100) As PictureBox
    ''' <summary>
    ''' Answer pictures for options A to E of each problem, placed 110 pixels to the right of the
    ''' matching radio button.
    ''' </summary>
    Public Shared PictureBoxAnswers(0 To 100, 0 To 4) As PictureBox
    ''' <summary>
    ''' One bordered panel per problem inside pnlTestPanel. During a test, their Location.Y values
    ''' decide which problem is active.
    ''' </summary>
    Public Shared pnlSolveProblemPanel(0 To 100) As Panel
    ''' <summary>
    ''' Expected answer letter per slot, trimmed as read from the database.
    ''' </summary>
    Public Shared Correct_Answer(0 To 100) As String
    Public Shared Choosen_Answer(0 To 100) As String
    ''' <summary>
    ''' Y position each panel had when it was added, before any scrolling. The test loop uses slot 1
    ''' to detect that the list is back at the top.
    ''' </summary>
    Public Shared PanelLocation(0 To 100) As Integer
    ''' <summary>
    ''' Set by the Basic, Medium and Hard boxes while they write the total, so
    ''' nudQuestionNumber_ValueChanged does not overwrite the split the user just entered.
    ''' </summary>
    Public Shared DontChangeBMH_Number As Boolean = False
    Public Shared TopicID As Integer
    ''' <summary>
    ''' Scratch box used only to measure the height of each answer image before the visible boxes
    ''' are laid out; it is disposed after each problem.
    ''' </summary>
    Public Shared TempPictureBox As PictureBox
    ''' <summary>
    ''' Per slot, whether the first, second and third beep warnings have sounded. These are reset to
    ''' False when a test is prepared with the beeper on.
    ''' </summary>
    Public Shared Problem_Beep_level(0 To 100, 0 To 2) As Boolean
    ''' <summary>
    ''' Set by btnFailProblems_Click so the shared loader asks only for failed problems; the loader
    ''' clears it again.
    ''' </summary>
    Public Shared RetrieveFailedProblems As Boolean = False
    ''' <summary>
    ''' Read once from the SATAssist_DB connection string in the application configuration, when the
    ''' class is first used.
    ''' </summary>
    Friend Shared ReadOnly SQL_CONNECTION_STRING As String = System.Configuration.ConfigurationManager.ConnectionStrings("SATAssist_DB").ConnectionString
    ''' <summary>
    ''' Each database routine compares this with SQL_CONNECTION_STRING in its MySqlException handler
    ''' to decide whether to stop or go round again.
    ''' </summary>
    Private ConnectionString As String = SQL_CONNECTION_STRING


    ''' <summary>
    ''' Clicking empty space in the test area takes focus away from any option or checkbox inside
    ''' it.
    ''' </summary>
    Private Sub pnlTestPanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTestPanel.MouseClick
        pnlTestPanel.Focus()
    End Sub

    Private Sub pnlTestPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTestPanel.MouseWheel
    End Sub


    Private Sub frmSAT_Assistant_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblRemaining.Hide()
        lblRemaingTime.Hide()
        lblMin2.Hide()
        lblWelcome.Hide()
        ' The combo is bound to these two strings. The selected text later names the image folder
        ' and filters problems by Test_Type.
        TestType(0) = "SAT"
        TestType(1) = "SHSAT"
        PopulateCombo(cmbTestType, TestType)
        cmbTestType.Text = TestType(0)
        ' Checked by default, which adds the query clause that leaves out problems already saved
        ' in this student's sessions.
        cbxRepeatSolvedProblem.Checked = True

        nudQuestionNumber.Focus()
        ' Same thirds split as nudQuestionNumber_ValueChanged: with 10 questions, Hard and Medium
        ' get 3 each and Basic gets the remaining 4.
        nudHard.Value = Int(nudQuestionNumber.Value / 3)
        nudMedium.Value = Int(nudQuestionNumber.Value / 3)
        nudBasic.Value = nudQuestionNumber.Value - nudHard.Value - nudMedium.Value

        ' The split is mirrored into ModGlobal, and the level boxes keep it updated there
        ' afterwards.
        ModGlobal.NumberBasic = nudBasic.Value
        ModGlobal.NumberMedium = nudMedium.Value
        ModGlobal.NumberHard = nudHard.Value
        ModGlobal.AllProblems_FailedProblemsClicked = False

        ' Settings and actions are all disabled in this method before the login dialog opens.
        cmbTestType.Enabled = False
        cmbSelectTopic.Enabled = False
        nudBasic.Enabled = False
        nudHard.Enabled = False
        nudMedium.Enabled = False
        nudQuestionNumber.Enabled = False
        nudTestTime.Enabled = False
        cbxBeeper.Enabled = False
        cbxRepeatSolvedProblem.Enabled = False
        btnPrepareTest.Enabled = False
        btnStartTest.Enabled = False
        btnAllProblems.Enabled = False
        btnFailProblems.Enabled = False
        cmbTestSessions.Enabled = False
        btnViewAnswers.Enabled = False
        btnReport.Enabled = False
        RandomizeByProblemToolStripMenuItem.Enabled = False
        RandomizeByTopicToolStripMenuItem.Enabled = False

        ' The dialog is modal, so Load does not finish until it is closed.
        Call ShowMyDialogBox()

    End Sub

    ''' <summary>
    ''' Shows the login form modally with this form as owner. On OK the default instance is
    ''' disposed, so a later reference to frmStudentLogin gets a new one.
    ''' </summary>
    Sub ShowMyDialogBox()
        If frmStudentLogin.ShowDialog(Me) = DialogResult.OK Then frmStudentLogin.Dispose()
    End Sub

    ''' <summary>
    ''' Binding an array as DataSource lists its strings as the items; the caller then selects one
    ''' by setting Text.
    ''' </summary>
    Private Sub PopulateCombo(ByRef Combo As ComboBox, ByRef Values() As String)
        Combo.DataSource = Values
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Setting TestFinished makes a running test loop in btnStartTest_Click leave on its next pass
    ''' instead of keeping the closing form busy.
    ''' </summary>
    Private Sub frmSAT_Assistant_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ModGlobal.TestFinished = True

    End Sub

    Private Sub btnPrepareTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrepareTest.Click

        ModGlobal.AllProblems_FailedProblemsClicked = False
        btnViewAnswers.Enabled = False
        btnReport.Enabled = False

        Dim allTopics As Boolean

        ' A filled first answer slot means a test was prepared earlier, so the slot arrays,
        ' problem panels and time report are reset before the new draw. VB compares Nothing and an
        ' empty string as equal here.
        If Correct_Answer(1) <> Nothing Then
            ReDim Array_Problem_ID(100)
            ReDim Array_TopicID(100)
            ReDim Correct_Answer(100)
            ReDim ModGlobal.LevelProblem(100)
            ReDim ModGlobal.TopicProblem(100)
            ReDim ModGlobal.ProblemTime(100)
            ReDim ModGlobal.AnswerStatus(100)
            pnlTestPanel.Controls.Clear()
            frmTimeSpent.Close()

        End If

        allTopics = False

        ' Only this topic entry means all topics; any other name is looked up as a single topic.
        If cmbSelectTopic.Text = "Regular Math Test" Then
            allTopics = True
        End If

        ' The disabled menu item marks the chosen mode. A single topic, or By Problem mode, draws
        ' each level across the pool; only all topics in By Topic mode draws topics first.
        If allTopics = False OrElse RandomizeByProblemToolStripMenuItem.Enabled = False Then
            RandomizeByProblems(allTopics)
        Else
            RandomizeByTopics()
        End If


    End Sub

    ''' <summary>
    ''' Creates one panel per prepared slot. It downloads the problem picture and five answer
    ''' pictures by test type, topic ID and problem ID, and advances the status bar as each panel is
    ''' added. Array_TopicID and Array_Problem_ID must already be filled for slots 1 to
    ''' NumOfProblems.
    ''' </summary>
    Private Sub GenerateTest(ByVal NumOfProblems As Integer, _
                             ByVal TestType As String, _
                             ByVal frmStatusMessage As frmStatus)

        Dim myWebClient As New WebClient
        Dim myStreamBitMapPicture As Stream = Nothing
        Dim myStreamPictureA As Stream = Nothing
        Dim myStreamPictureB As Stream = Nothing
        Dim myStreamPictureC As Stream = Nothing
        Dim myStreamPictureD As Stream = Nothing
        Dim myStreamPictureE As Stream = Nothing
        Dim y As Integer
        Dim BottomPositionQuestions As Integer
        Dim upPosition As Integer
        Dim PanelHeight As Integer
        Dim FreePixels As Integer
        Dim AnswerSeparation As Integer
        Dim h As Integer

        ' y is the top of the next panel: 20 for the first, then the previous panel's final height
        ' plus a 20-pixel gap.
        For h = 1 To NumOfProblems

            If h = 1 Then
                y = y + 20
            Else
                y = y + pnlSolveProblemPanel(h - 1).Height + 20
            End If

            PanelHeight = 680

            upPosition = 0


            pnlSolveProblemPanel(h) = New Panel
            pnlSolveProblemPanel(h).Location = New System.Drawing.Point(20, y)
            ' AutoSize lets the panel grow past its 680-pixel starting height to fit its children,
            ' and that grown Height places the next panel.
            pnlSolveProblemPanel(h).AutoSize = True
            pnlSolveProblemPanel(h).Size = New System.Drawing.Size(941, PanelHeight)
            pnlSolveProblemPanel(h).BorderStyle = BorderStyle.FixedSingle

            'Giving the Frame a Header for the problem
            BottomPositionQuestions = BottomPositionQuestions + 10
            ProblemLabel(h) = New Label
            ProblemLabel(h).Location = New System.Drawing.Point(20, BottomPositionQuestions)
            ProblemLabel(h).Width = 120
            ProblemLabel(h).Text = h & "."

            ProblemLabel(h).ForeColor = Color.Blue
            pnlSolveProblemPanel(h).Controls.Add(ProblemLabel(h))

            'Insert Picture into the Problem Frame
            PictureBox(h) = New PictureBox
            PictureBox(h).Location = New System.Drawing.Point(140, BottomPositionQuestions)
            PictureBox(h).AutoSize = True
            pnlSolveProblemPanel(h).Controls.Add(PictureBox(h))
            ' The bytes are held in a MemoryStream. Wrapping the decoded image in a new Bitmap
            ' copies it, so the stream can be closed at the end of the iteration.
            myStreamBitMapPicture = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_" & TestType & "/" & Array_TopicID(h) & "/" & Array_Problem_ID(h) & ".gif"))
            PictureBox(h).Image = New Bitmap(Drawing.Image.FromStream(myStreamBitMapPicture))

            ' The five answer images are first loaded into this scratch box only to total their
            ' heights in AnswerSeparation. The same streams are decoded again below for the
            ' visible boxes.
            TempPictureBox = New PictureBox
            TempPictureBox.Location = New System.Drawing.Point(140, 400)
            TempPictureBox.AutoSize = True
            myStreamPictureA = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_" & TestType & "/" & Array_TopicID(h) & "/Answers/" & Array_Problem_ID(h) & "A.gif"))
            TempPictureBox.Image = Drawing.Image.FromStream(myStreamPictureA)
            AnswerSeparation = AnswerSeparation + TempPictureBox.Height
            TempPictureBox.Image.Dispose()

            myStreamPictureB = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_" & TestType & "/" & Array_TopicID(h) & "/Answers/" & Array_Problem_ID(h) & "B.gif"))
            TempPictureBox.Image = Drawing.Image.FromStream(myStreamPictureB)
            AnswerSeparation = AnswerSeparation + TempPictureBox.Height
            TempPictureBox.Image.Dispose()

            myStreamPictureC = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_" & TestType & "/" & Array_TopicID(h) & "/Answers/" & Array_Problem_ID(h) & "C.gif"))
            TempPictureBox.Image = Drawing.Image.FromStream(myStreamPictureC)
            AnswerSeparation = AnswerSeparation + TempPictureBox.Height
            TempPictureBox.Image.Dispose()

            myStreamPictureD = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_" & TestType & "/" & Array_TopicID(h) & "/Answers/" & Array_Problem_ID(h) & "D.gif"))
            TempPictureBox.Image = Drawing.Image.FromStream(myStreamPictureD)
            AnswerSeparation = AnswerSeparation + TempPictureBox.Height
            TempPictureBox.Image.Dispose()

            myStreamPictureE = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_" & TestType & "/" & Array_TopicID(h) & "/Answers/" & Array_Problem_ID(h) & "E.gif"))
            TempPictureBox.Image = Drawing.Image.FromStream(myStreamPictureE)
            AnswerSeparation = AnswerSeparation + TempPictureBox.Height
            TempPictureBox.Image.Dispose()
            TempPictureBox.Dispose()

            ' Worked through, FreePixels comes to the problem picture's height plus 40, because
            ' upPosition is 0 and the other terms cancel. With a 200-pixel problem picture, the
            ' checkbox sits at 10 + 240 = 250.
            PanelHeight = 10 + PictureBox(h).Height + 10 + 17 + 30 + 10 + AnswerSeparation + 10
            FreePixels = PanelHeight - 60 - 17 - 30 - (4 * upPosition) - AnswerSeparation + 60

            BottomPositionQuestions = BottomPositionQuestions + FreePixels

            BlankAnswers(h) = New CheckBox
            BlankAnswers(h).Location = New System.Drawing.Point(140, BottomPositionQuestions)
            BlankAnswers(h).AutoSize = True
            BlankAnswers(h).Checked = False
            BlankAnswers(h).Enabled = False
            BlankAnswers(h).Text = "Uncheck to leave the answers blank"
            pnlSolveProblemPanel(h).Controls.Add(BlankAnswers(h))

            ' The options start 40 pixels below the checkbox, and each later one starts just below
            ' the previous answer picture. With the checkbox at 250 and a 30-pixel picture for A,
            ' option A sits at 290 and B at 320.
            BottomPositionQuestions = BottomPositionQuestions + 30 + 10
            MultChoiceRadioButton(h, 0) = New RadioButton
            MultChoiceRadioButton(h, 0).Location = New System.Drawing.Point(140, BottomPositionQuestions)
            MultChoiceRadioButton(h, 0).AutoSize = True
            ' Options stay disabled until the test loop makes this problem the active one.
            MultChoiceRadioButton(h, 0).Enabled = False
            MultChoiceRadioButton(h, 0).Text = " (A) "
            pnlSolveProblemPanel(h).Controls.Add(MultChoiceRadioButton(h, 0))
            PictureBoxAnswers(h, 0) = New PictureBox
            PictureBoxAnswers(h, 0).Location = New System.Drawing.Point(250, BottomPositionQuestions)
            PictureBoxAnswers(h, 0).AutoSize = True
            pnlSolveProblemPanel(h).Controls.Add(PictureBoxAnswers(h, 0))
            PictureBoxAnswers(h, 0).Image = New Bitmap(Drawing.Image.FromStream(myStreamPictureA))
            BottomPositionQuestions = BottomPositionQuestions + PictureBoxAnswers(h, 0).Height + upPosition

            MultChoiceRadioButton(h, 1) = New RadioButton
            MultChoiceRadioButton(h, 1).Location = New System.Drawing.Point(140, BottomPositionQuestions)
            MultChoiceRadioButton(h, 1).AutoSize = True
            MultChoiceRadioButton(h, 1).Enabled = False
            MultChoiceRadioButton(h, 1).Text = " (B) "
            pnlSolveProblemPanel(h).Controls.Add(MultChoiceRadioButton(h, 1))
            PictureBoxAnswers(h, 1) = New PictureBox
            PictureBoxAnswers(h, 1).Location = New System.Drawing.Point(250, BottomPositionQuestions)
            PictureBoxAnswers(h, 1).AutoSize = True
            pnlSolveProblemPanel(h).Controls.Add(PictureBoxAnswers(h, 1))
            PictureBoxAnswers(h, 1).Image = New Bitmap(Drawing.Image.FromStream(myStreamPictureB))
            BottomPositionQuestions = BottomPositionQuestions + PictureBoxAnswers(h, 1).Height + upPosition

            MultChoiceRadioButton(h, 2) = New RadioButton
            MultChoiceRadioButton(h, 2).Location = New System.Drawing.Point(140, BottomPositionQuestions)
            MultChoiceRadioButton(h, 2).AutoSize = True
            MultChoiceRadioButton(h, 2).Enabled = False
            MultChoiceRadioButton(h, 2).Text = " (C) "
            pnlSolveProblemPanel(h).Controls.Add(MultChoiceRadioButton(h, 2))
            PictureBoxAnswers(h, 2) = New PictureBox
            PictureBoxAnswers(h, 2).Location = New System.Drawing.Point(250, BottomPositionQuestions)
            PictureBoxAnswers(h, 2).AutoSize = True
            pnlSolveProblemPanel(h).Controls.Add(PictureBoxAnswers(h, 2))
            PictureBoxAnswers(h, 2).Image = New Bitmap(Drawing.Image.FromStream(myStreamPictureC))
            BottomPositionQuestions = BottomPositionQuestions + PictureBoxAnswers(h, 2).Height + upPosition

            MultChoiceRadioButton(h, 3) = New RadioButton
            MultChoiceRadioButton(h, 3).Location = New System.Drawing.Point(140, BottomPositionQuestions)
            MultChoiceRadioButton(h, 3).AutoSize = True
            MultChoiceRadioButton(h, 3).Enabled = False
            MultChoiceRadioButton(h, 3).Text = " (D) "
            pnlSolveProblemPanel(h).Controls.Add(MultChoiceRadioButton(h, 3))
            PictureBoxAnswers(h, 3) = New PictureBox
            PictureBoxAnswers(h, 3).Location = New System.Drawing.Point(250, BottomPositionQuestions)
            PictureBoxAnswers(h, 3).AutoSize = True
            pnlSolveProblemPanel(h).Controls.Add(PictureBoxAnswers(h, 3))
            PictureBoxAnswers(h, 3).Image = New Bitmap(Drawing.Image.FromStream(myStreamPictureD))
            BottomPositionQuestions = BottomPositionQuestions + PictureBoxAnswers(h, 3).Height + upPosition

            MultChoiceRadioButton(h, 4) = New RadioButton
            MultChoiceRadioButton(h, 4).Location = New System.Drawing.Point(140, BottomPositionQuestions)
            MultChoiceRadioButton(h, 4).AutoSize = True
            MultChoiceRadioButton(h, 4).Enabled = False
            MultChoiceRadioButton(h, 4).Text = " (E) "
            pnlSolveProblemPanel(h).Controls.Add(MultChoiceRadioButton(h, 4))
            PictureBoxAnswers(h, 4) = New PictureBox
            PictureBoxAnswers(h, 4).Location = New System.Drawing.Point(250, BottomPositionQuestions)
            PictureBoxAnswers(h, 4).AutoSize = True
            pnlSolveProblemPanel(h).Controls.Add(PictureBoxAnswers(h, 4))
            PictureBoxAnswers(h, 4).Image = New Bitmap(Drawing.Image.FromStream(myStreamPictureE))

            ' The per-problem layout counters go back to zero, so the next panel is measured from
            ' its own top.
            BottomPositionQuestions = 0
            FreePixels = 0
            AnswerSeparation = 0

            pnlTestPanel.Controls.Add(pnlSolveProblemPanel(h))
            ' The unscrolled Y is kept so the test loop can recognise when the first panel is back
            ' at its starting place.
            PanelLocation(h) = pnlSolveProblemPanel(h).Location.Y

            ' Ends equal to NumOfProblems; the test loop and grading iterate up to this count.
            ModGlobal.NumberOfProblems = h

            ' The answer bitmaps are copies, so closing the six streams leaves the shown pictures
            ' intact.
            myStreamBitMapPicture.Flush()
            myStreamPictureA.Flush()
            myStreamPictureB.Flush()
            myStreamPictureC.Flush()
            myStreamPictureD.Flush()
            myStreamPictureE.Flush()

            myStreamBitMapPicture.Close()
            myStreamPictureA.Close()
            myStreamPictureB.Close()
            myStreamPictureC.Close()
            myStreamPictureD.Close()
            myStreamPictureE.Close()

            ' The caller set the bar's Maximum to the problem total.
            frmStatusMessage.prbStatus.Value = h

        Next h

    End Sub

    ''' <summary>
    ''' Draws a topic for each slot and splits the slots into Basic, Medium and Hard runs. For each
    ''' topic and level it then fetches exactly as many random problems as there are slots waiting,
    ''' and finally lays out the test.
    ''' </summary>
    Private Sub RandomizeByTopics()

        Dim db_da As MySqlDataAdapter = New MySqlDataAdapter
        Dim downloadOnce As Boolean
        Dim conn As MySqlConnection
        Dim DS_Problems As DataSet = New DataSet
        Dim frmStatusMessage As frmStatus
        Dim NumberBasic As Integer
        Dim NumberMedium As Integer
        Dim NumberHard As Integer
        Dim NumberTotal As Integer
        Dim RepeatSolvedProblems As Boolean
        Dim BeeperPlay As Boolean
        Dim SelectedTestType As String = cmbTestType.Text

        'Get Values From FORM
        NumberTotal = Convert.ToUInt16(nudQuestionNumber.Value)
        NumberBasic = Convert.ToUInt16(nudBasic.Value)
        NumberMedium = Convert.ToUInt16(nudMedium.Value)
        NumberHard = Convert.ToUInt16(nudHard.Value)
        RepeatSolvedProblems = cbxRepeatSolvedProblem.Checked
        BeeperPlay = cbxBeeper.Checked

        ' The status form stays open through download and layout; it is closed on each early exit
        ' below as well as at the end.
        frmStatusMessage = New frmStatus
        frmStatusMessage.Show("Downloading problems from server...")
        frmStatusMessage.prbStatus.Maximum = NumberTotal

        ' Indexed by topic ID from 1 to numTopics and by level 0 to 2. Each list holds the slot
        ' numbers that need a problem of that topic and level.
        Dim TopicProblems(ModGlobal.numTopics, 2) As LinkedList(Of Integer)

        For i As Integer = 1 To ModGlobal.numTopics
            For j As Integer = 0 To 2
                TopicProblems(i, j) = New LinkedList(Of Integer)
            Next j
        Next i

        downloadOnce = True

        ' The loop runs again only after a MySqlException while ConnectionString differs from the
        ' setting. ConnectionString is private and is only set from that setting, so in practice
        ' one pass ends the loop.
        Do While downloadOnce = True
            Try
                conn = New MySqlConnection(ConnectionString)
                conn.Open()


                Dim selectQuery As String
                ' ORDER BY rand() shuffles the Topics rows, and LIMIT caps the result at the
                ' problem count.
                selectQuery = "SELECT Topic_ID from Topics ORDER by rand() LIMIT " & NumberTotal

                db_da = New MySqlDataAdapter(selectQuery, conn)

                db_da.Fill(DS_Problems)

                ' With at least as many topics as problems, each slot takes the next shuffled
                ' topic row.
                If DS_Problems.Tables(0).DefaultView.Count = NumberTotal Then
                    For problemCount As Integer = 1 To NumberTotal
                        Array_TopicID(problemCount) = CInt(DS_Problems.Tables(0).DefaultView(problemCount - 1)(0).ToString.Trim)
                        ModGlobal.TopicProblem(problemCount) = ModGlobal.Topic(Array_TopicID(problemCount))

                    Next problemCount
                Else
                    ' First, each returned topic fills one slot, in shuffled order.
                    For problemCount As Integer = 1 To DS_Problems.Tables(0).DefaultView.Count
                        Array_TopicID(problemCount) = CInt(DS_Problems.Tables(0).DefaultView(problemCount - 1)(0).ToString.Trim)
                        ModGlobal.TopicProblem(problemCount) = ModGlobal.Topic(Array_TopicID(problemCount))

                    Next problemCount

                    Dim randomTopicList As New Random
                    ' The leftover slots draw at random. With 5 topics and 8 problems, slots 1 to
                    ' 5 take the five shuffled IDs, and slots 6 to 8 each take a number from 1 to
                    ' 5, because Random.Next excludes its upper bound.
                    For problemCount As Integer = DS_Problems.Tables(0).DefaultView.Count + 1 To NumberTotal
                        Array_TopicID(problemCount) = randomTopicList.Next(1, DS_Problems.Tables(0).DefaultView.Count + 1)
                        ModGlobal.TopicProblem(problemCount) = ModGlobal.Topic(Array_TopicID(problemCount))
                    Next problemCount
                End If

                ' Slots are split by position. With 4 Basic, 3 Medium and 3 Hard, slots 1 to 4 are
                ' Basic, 5 to 7 Medium and 8 to 10 Hard, and each slot is listed under its topic
                ' and level.
                For problemCount As Integer = 1 To NumberBasic
                    ModGlobal.LevelProblem(problemCount) = "Basic"
                    TopicProblems(Array_TopicID(problemCount), 0).AddLast(problemCount)
                Next

                For problemCount As Integer = NumberBasic + 1 To NumberBasic + NumberMedium
                    ModGlobal.LevelProblem(problemCount) = "Medium"
                    TopicProblems(Array_TopicID(problemCount), 1).AddLast(problemCount)
                Next

                ' The Hard run ends at NumberTotal, so it covers whatever slots remain after Basic
                ' and Medium.
                For problemCount As Integer = NumberBasic + NumberMedium + 1 To NumberTotal
                    ModGlobal.LevelProblem(problemCount) = "Hard"
                    TopicProblems(Array_TopicID(problemCount), 2).AddLast(problemCount)
                Next


                ' One query per topic and level that has slots waiting; a topic with no slots
                ' sends no query.
                For topicCount As Integer = 1 To ModGlobal.numTopics

                    If TopicProblems(topicCount, 0).Count > 0 Then
                        Dim DS_Problems_type As DataSet = New DataSet
                        Dim db_da_type As MySqlDataAdapter = New MySqlDataAdapter
                        Dim selectQuery1 As String
                        ' The optional clause added below excludes problems this student already
                        ' has in Session_Problems.
                        selectQuery1 = "SELECT Problem_ID, Correct_Answer FROM Problems WHERE Topic_ID = '" & topicCount & "' AND Level_Problem = 'Basic' AND Test_Type = @TestType"

                        If RepeatSolvedProblems = True Then
                            selectQuery1 = selectQuery1 & " AND Problem_ID not in (SELECT p.Problem_ID FROM Session_Problems p, Sessions s WHERE s.Session_ID = p.Session_ID AND s.Student_ID = @StudentID)"
                        End If

                        ' LIMIT asks for exactly as many random problems as there are slots listed
                        ' for this topic and level.
                        selectQuery1 = selectQuery1 & " ORDER by rand() LIMIT " & TopicProblems(topicCount, 0).Count
                        db_da_type = New MySqlDataAdapter(selectQuery1, conn)
                        db_da_type.SelectCommand.Parameters.AddWithValue("@TestType", SelectedTestType)
                        db_da_type.SelectCommand.Parameters.AddWithValue("@StudentID", ModGlobal.ActiveStudentID)
                        db_da_type.Fill(DS_Problems_type)

                        ' Too few matching problems stops preparation altogether. The message
                        ' names the level and topic, resources are released, and Start stays
                        ' disabled.
                        If DS_Problems_type.Tables(0).DefaultView.Count < TopicProblems(topicCount, 0).Count Then
                            Dim Text As String
                            Text = "You have only " & DS_Problems_type.Tables(0).DefaultView.Count & " unsolved Basic Problems from the Topic " & ModGlobal.Topic(topicCount) & " left in the Database!"
                            MessageBox.Show(Text, "Warning")
                            DS_Problems_type.Dispose()
                            db_da_type.Dispose()
                            conn.Close()
                            conn.Dispose()
                            frmStatusMessage.Close()
                            Exit Sub
                        Else
                            ' Rows are handed out in list order, so the i-th slot in the list gets
                            ' the i-th random row.
                            Dim i As Integer = 0
                            For Each item In TopicProblems(topicCount, 0)
                                Array_Problem_ID(item) = CInt(DS_Problems_type.Tables(0).DefaultView(i)(0).ToString.Trim)
                                Correct_Answer(item) = DS_Problems_type.Tables(0).DefaultView(i)(1).ToString.Trim
                                i = i + 1
                            Next item
                        End If
                    End If

                    ' Same steps as the Basic block, for the Medium slots of this topic.
                    If TopicProblems(topicCount, 1).Count > 0 Then
                        Dim DS_Problems_type As DataSet = New DataSet
                        Dim db_da_type As MySqlDataAdapter = New MySqlDataAdapter

                        Dim selectQuery1 As String
                        selectQuery1 = "SELECT Problem_ID, Correct_Answer FROM Problems WHERE Topic_ID = '" & topicCount & "' AND Level_Problem = 'Medium' AND Test_Type = @TestType"

                        If RepeatSolvedProblems = True Then
                            selectQuery1 = selectQuery1 & " AND Problem_ID not in (SELECT p.Problem_ID FROM Session_Problems p, Sessions s WHERE s.Session_ID = p.Session_ID AND s.Student_ID = @StudentID)"
                        End If
                        selectQuery1 = selectQuery1 & " ORDER by rand() LIMIT " & TopicProblems(topicCount, 1).Count
                        db_da_type = New MySqlDataAdapter(selectQuery1, conn)
                        db_da_type.SelectCommand.Parameters.AddWithValue("@TestType", SelectedTestType)
                        db_da_type.SelectCommand.Parameters.AddWithValue("@StudentID", ModGlobal.ActiveStudentID)
                        db_da_type.Fill(DS_Problems_type)

                        If DS_Problems_type.Tables(0).DefaultView.Count < TopicProblems(topicCount, 1).Count Then
                            Dim Text As String
                            Text = "You have only " & DS_Problems_type.Tables(0).DefaultView.Count & " unsolved Medium Problems from the Topic " & ModGlobal.Topic(topicCount) & " left in the Database!"
                            MessageBox.Show(Text, "Warning")
                            DS_Problems_type.Dispose()
                            db_da_type.Dispose()
                            conn.Close()
                            conn.Dispose()
                            frmStatusMessage.Close()
                            Exit Sub
                        Else
                            Dim i As Integer = 0
                            For Each item In TopicProblems(topicCount, 1)
                                Array_Problem_ID(item) = CInt(DS_Problems_type.Tables(0).DefaultView(i)(0).ToString.Trim)
                                Correct_Answer(item) = DS_Problems_type.Tables(0).DefaultView(i)(1).ToString.Trim
                                i = i + 1
                            Next item
                        End If
                    End If

                    ' Same steps again, for the Hard slots of this topic.
                    If TopicProblems(topicCount, 2).Count > 0 Then
                        Dim DS_Problems_type As DataSet = New DataSet
                        Dim db_da_type As MySqlDataAdapter = New MySqlDataAdapter

                        Dim selectQuery1 As String
                        selectQuery1 = "SELECT Problem_ID, Correct_Answer FROM Problems WHERE Topic_ID = '" & topicCount & "' AND Level_Problem = 'Hard' AND Test_Type = @TestType"


                        If RepeatSolvedProblems = True Then
                            selectQuery1 = selectQuery1 & " AND Problem_ID not in (SELECT p.Problem_ID FROM Session_Problems p, Sessions s WHERE s.Session_ID = p.Session_ID AND s.Student_ID = @StudentID)"
                        End If

                        selectQuery1 = selectQuery1 & " ORDER by rand() LIMIT " & TopicProblems(topicCount, 2).Count

                        db_da_type = New MySqlDataAdapter(selectQuery1, conn)
                        db_da_type.SelectCommand.Parameters.AddWithValue("@TestType", SelectedTestType)
                        db_da_type.SelectCommand.Parameters.AddWithValue("@StudentID", ModGlobal.ActiveStudentID)
                        db_da_type.Fill(DS_Problems_type)

                        If DS_Problems_type.Tables(0).DefaultView.Count < TopicProblems(topicCount, 2).Count Then
                            Dim Text As String
                            Text = "You have only " & DS_Problems_type.Tables(0).DefaultView.Count & " unsolved Hard Problems from the Topic " & ModGlobal.Topic(topicCount) & " left in the Database!"
                            MessageBox.Show(Text, "Warning")
                            DS_Problems_type.Dispose()
                            db_da_type.Dispose()
                            conn.Close()
                            conn.Dispose()
                            frmStatusMessage.Close()
                            Exit Sub
                        Else
                            Dim i As Integer = 0
                            For Each item In TopicProblems(topicCount, 2)
                                Array_Problem_ID(item) = CInt(DS_Problems_type.Tables(0).DefaultView(i)(0).ToString.Trim)
                                Correct_Answer(item) = DS_Problems_type.Tables(0).DefaultView(i)(1).ToString.Trim
                                i = i + 1
                            Next item
                        End If
                    End If

                Next topicCount

                ' Clearing the flag ends the loop after a complete download.
                downloadOnce = False
                conn.Close()
                conn.Dispose()
                DS_Problems.Dispose()
                db_da.Dispose()

                ' Each prepared slot starts with none of its three beep warnings sounded.
                If BeeperPlay = True Then

                    For a As Integer = 1 To NumberTotal
                        For b As Integer = 0 To 2

                            Problem_Beep_level(a, b) = False

                        Next b
                    Next a
                End If

            Catch sqle As MySqlException
                If ConnectionString = SQL_CONNECTION_STRING Then
                    MsgBox("Error Accessing the Database")
                    downloadOnce = False
                    If conn IsNot Nothing Then conn.Dispose()
                    frmStatusMessage.Close()
                    Exit Sub
                End If
            Catch ex As Exception
                ' Any other exception, such as a failed conversion of a returned value, is shown
                ' with its message and ends preparation.
                MsgBox(ex.Message, MsgBoxStyle.Critical, "General Error")
                downloadOnce = False
                If conn IsNot Nothing Then conn.Dispose()
                frmStatusMessage.Close()
                Exit Sub
            End Try
        Loop

        ' Reached only after a pass completes, since the failure branches leave through Exit Sub.
        GenerateTest(NumberTotal, SelectedTestType, frmStatusMessage)

        frmStatusMessage.Close()


        ' Start becomes available only once the panels exist.
        btnStartTest.Enabled = True
        pnlTestPanel.Focus() 'Put focus on Panel for mouse_scroll events

    End Sub

    ''' <summary>
    ''' Fetches the required number of random Basic, Medium and Hard problems, from one named topic
    ''' or from all topics, into one table. It copies them into the slot arrays in that order and
    ''' then lays out the test.
    ''' </summary>
    Private Sub RandomizeByProblems(ByVal allTopics As Boolean)

        Dim conn As MySqlConnection
        Dim downloadQuestions As Boolean
        Dim db_da As MySqlDataAdapter = New MySqlDataAdapter
        Dim DS_Problems As DataSet = New DataSet

        Dim DS_Info As DataSet = New DataSet
        Dim TopicName As String
        Dim TopicID As Integer
        Dim SelectQuery As String
        Dim frmStatusMessage As frmStatus
        Dim NumberBasic As Integer
        Dim NumberMedium As Integer
        Dim NumberHard As Integer
        Dim NumberTotal As Integer
        Dim RepeatSolvedProblems As Boolean
        Dim BeeperPlay As Boolean
        Dim SelectedTestType As String = cmbTestType.Text


        'Get Values From FORM
        NumberTotal = Convert.ToUInt16(nudQuestionNumber.Value)
        NumberBasic = Convert.ToUInt16(nudBasic.Value)
        NumberMedium = Convert.ToUInt16(nudMedium.Value)
        NumberHard = Convert.ToUInt16(nudHard.Value)
        RepeatSolvedProblems = cbxRepeatSolvedProblem.Checked
        BeeperPlay = cbxBeeper.Checked

        frmStatusMessage = New frmStatus
        frmStatusMessage.Show("Downloading problems from server...")
        frmStatusMessage.prbStatus.Maximum = NumberTotal

        downloadQuestions = True

        Do While downloadQuestions = True
            Try
                conn = New MySqlConnection(ConnectionString)
                conn.Open()

                ' A single-topic test first resolves the combo's topic name to its ID. If no topic
                ' has that name, Rows(0) throws and the general handler reports it.
                If allTopics = False Then
                    TopicName = cmbSelectTopic.Text
                    SelectQuery = "SELECT Topic_ID FROM Topics WHERE Topic_Name = @TopicName"
                    db_da = New MySqlDataAdapter(SelectQuery, conn)
                    db_da.SelectCommand.Parameters.AddWithValue("@TopicName", TopicName)
                    db_da.Fill(DS_Info)
                    ' The ID comes back as text and is converted to Integer by the assignment.
                    TopicID = DS_Info.Tables(0).Rows(0).Item(0).ToString

                    DS_Info.Dispose()


                End If
                Dim SelectQuery1 As String

                ' Each level query is restricted to the test type and, for a single topic, to its
                ' ID. The optional clause leaves out problems already in this student's saved
                ' sessions.
                SelectQuery1 = "SELECT Problem_ID, Topic_ID, Correct_Answer, Level_Problem FROM Problems WHERE Level_Problem = 'Basic'" & " AND Test_Type = @TestType"

                If allTopics = False Then
                    SelectQuery1 = SelectQuery1 & " AND Topic_ID = '" & TopicID & "'"
                End If

                If RepeatSolvedProblems = True Then
                    SelectQuery1 = SelectQuery1 & " AND Problem_ID not in (SELECT p.Problem_ID FROM Session_Problems p, Sessions s WHERE s.Session_ID = p.Session_ID AND s.Student_ID = @StudentID)"
                End If

                SelectQuery1 = SelectQuery1 & " ORDER by rand() LIMIT " & NumberBasic

                db_da = New MySqlDataAdapter(SelectQuery1, conn)
                db_da.SelectCommand.Parameters.AddWithValue("@TestType", SelectedTestType)
                ' The student parameter is added only when the clause that uses it is present.
                If RepeatSolvedProblems = True Then
                    db_da.SelectCommand.Parameters.AddWithValue("@StudentID", ModGlobal.ActiveStudentID)
                End If
                ' All three Fill calls target the same DataSet, so each level's rows are appended
                ' to the same table after the previous level's rows.
                db_da.Fill(DS_Problems)

                ' l counts the Basic rows; m and n below are found by subtracting the earlier
                ' counts from the growing total. For example, 4 Basic rows, then 7 rows after
                ' Medium gives m = 3, then 10 after Hard gives n = 3.
                Dim l As Integer = DS_Problems.Tables(0).DefaultView.Count

                ' Any shortfall stops preparation, with a message giving how many unused problems
                ' of that level remain.
                If l < NumberBasic Then
                    Dim Warning As String

                    Warning = "You have only " & l & " unsolved Basic Problems left in the Database!"
                    MessageBox.Show(Warning, "Warning")

                    DS_Problems.Dispose()
                    conn.Close()
                    conn.Dispose()

                    frmStatusMessage.Close()
                    Exit Sub

                Else
                    SelectQuery1 = "SELECT Problem_ID, Topic_ID, Correct_Answer, Level_Problem FROM Problems WHERE Level_Problem = 'Medium'" & " AND Test_Type = @TestType"

                    If allTopics = False Then
                        SelectQuery1 = SelectQuery1 & " AND Topic_ID = '" & TopicID & "'"
                    End If

                    If RepeatSolvedProblems = True Then
                        SelectQuery1 = SelectQuery1 & " AND Problem_ID not in (SELECT p.Problem_ID FROM Session_Problems p, Sessions s WHERE s.Session_ID = p.Session_ID AND s.Student_ID = @StudentID)"
                    End If

                    SelectQuery1 = SelectQuery1 & " ORDER by rand() LIMIT " & NumberMedium

                    db_da = New MySqlDataAdapter(SelectQuery1, conn)
                    db_da.SelectCommand.Parameters.AddWithValue("@TestType", SelectedTestType)
                    If RepeatSolvedProblems = True Then
                        db_da.SelectCommand.Parameters.AddWithValue("@StudentID", ModGlobal.ActiveStudentID)
                    End If
                    db_da.Fill(DS_Problems)

                    Dim m As Integer = DS_Problems.Tables(0).DefaultView.Count - l

                    If m < NumberMedium Then
                        Dim Warning As String

                        Warning = "You have only " & m & " unsolved Medium Problems left in the Database!"
                        MessageBox.Show(Warning, "Warning")

                        DS_Problems.Dispose()
                        conn.Close()
                        conn.Dispose()

                        frmStatusMessage.Close()
                        Exit Sub

                    Else

                        SelectQuery1 = "SELECT Problem_ID, Topic_ID, Correct_Answer, Level_Problem FROM Problems WHERE Level_Problem = 'Hard'" & " AND Test_Type = @TestType"

                        If allTopics = False Then
                            SelectQuery1 = SelectQuery1 & " AND Topic_ID = '" & TopicID & "'"
                        End If

                        If RepeatSolvedProblems = True Then
                            SelectQuery1 = SelectQuery1 & " AND Problem_ID not in (SELECT p.Problem_ID FROM Session_Problems p, Sessions s WHERE s.Session_ID = p.Session_ID AND s.Student_ID = @StudentID)"
                        End If

                        SelectQuery1 = SelectQuery1 & " ORDER by rand() LIMIT " & NumberHard

                        db_da = New MySqlDataAdapter(SelectQuery1, conn)
                        db_da.SelectCommand.Parameters.AddWithValue("@TestType", SelectedTestType)
                        If RepeatSolvedProblems = True Then
                            db_da.SelectCommand.Parameters.AddWithValue("@StudentID", ModGlobal.ActiveStudentID)
                        End If
                        db_da.Fill(DS_Problems)

                        Dim n As Integer = DS_Problems.Tables(0).DefaultView.Count - l - m

                        If n < NumberHard Then
                            Dim Warning As String

                            Warning = "You have only " & n & " unsolved Hard Problems left in the Database!"
                            MessageBox.Show(Warning, "Warning")

                            DS_Problems.Dispose()
                            conn.Close()
                            conn.Dispose()

                            frmStatusMessage.Close()
                            Exit Sub

                        Else
                            ' Rows are appended Basic, then Medium, then Hard, so slot i takes row
                            ' i - 1 and the slots come out grouped by level. This relies on the
                            ' total matching the sum of the three level boxes, which their
                            ' handlers keep in step.
                            For i As Integer = 1 To NumberTotal
                                Array_Problem_ID(i) = CInt(DS_Problems.Tables(0).DefaultView(i - 1)(0).ToString.Trim)
                                Array_TopicID(i) = CInt(DS_Problems.Tables(0).DefaultView(i - 1)(1).ToString.Trim)
                                Correct_Answer(i) = DS_Problems.Tables(0).DefaultView(i - 1)(2).ToString.Trim
                                ModGlobal.LevelProblem(i) = DS_Problems.Tables(0).DefaultView(i - 1)(3).ToString.Trim
                                ' Topic names come from the ModGlobal.Topic lookup indexed by
                                ' topic ID.
                                ModGlobal.TopicProblem(i) = ModGlobal.Topic(Array_TopicID(i))
                            Next
                        End If

                    End If
                End If


                ' One full pass ends the loop.
                downloadQuestions = False
                conn.Close()
                conn.Dispose()
                db_da.Dispose()
                DS_Problems.Dispose()

                If BeeperPlay = True Then

                    For a As Integer = 1 To NumberTotal
                        For b As Integer = 0 To 2

                            Problem_Beep_level(a, b) = False

                        Next b
                    Next a
                End If


            Catch sqle As MySqlException
                If ConnectionString = SQL_CONNECTION_STRING Then
                    MsgBox("Error Accessing the Database")
                    downloadQuestions = False
                    If conn IsNot Nothing Then conn.Dispose()
                    frmStatusMessage.Close()
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "General Error")
                downloadQuestions = False
                If conn IsNot Nothing Then conn.Dispose()
                frmStatusMessage.Close()
                Exit Sub
            End Try
        Loop

        GenerateTest(NumberTotal, SelectedTestType, frmStatusMessage)

        frmStatusMessage.Close()

        btnStartTest.Enabled = True
        pnlTestPanel.Focus() 'Put focus on Panel for mouse_scroll events


    End Sub

    ''' <summary>
    ''' Serves as both Start and Stop. As Start, it runs the whole timed test inside this handler
    ''' and pumps events with DoEvents. A Stop click therefore re-enters this handler, which
    ''' finishes and grades the test and sets TestFinished; the outer run sees the flag on its next
    ''' pass and returns.
    ''' </summary>
    Private Sub btnStartTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartTest.Click

        Dim StartTime As Double
        Dim EndTime As Double
        Dim Selected_Answer As Boolean
        Dim PlayQuestions As Boolean
        Dim SelectedAnswer As Integer
        Dim logic As Integer
        Dim TestLength As String
        Dim Count_Unchecked_BlankAnswer As Boolean
        Dim ColorFontRem As Color
        Dim ColorFontMin As Color
        Dim ProblemSecondsFirstBeep As Integer
        Dim ProblemSecondsSecondBeep As Integer
        Dim ProblemSecondsThirdBeep As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim n As Integer
        Dim Num_Solved As Integer = 0
        Dim y As Integer
        Dim MessageTime As String
        MessageTime = " "
        cmbTestType.Enabled = False
        cmbSelectTopic.Enabled = False
        nudBasic.Enabled = False
        nudHard.Enabled = False
        nudMedium.Enabled = False
        nudQuestionNumber.Enabled = False
        nudTestTime.Enabled = False
        cbxBeeper.Enabled = False
        cbxRepeatSolvedProblem.Enabled = False

        ' Cleared here before the Stop check. The end of this handler sets it back to True, which
        ' is what the outer running loop watches for.
        ModGlobal.TestFinished = False

        ' Stop path: only the active problem's last stretch of time is added, then control drops
        ' to the shared finishing code below.
        If btnStartTest.Text = "Stop" Then
            ProblemTime(ModGlobal.ActiveFrameNumber) = ProblemTime(ModGlobal.ActiveFrameNumber) + DateAndTime.Timer - StartProblem
        Else

            btnStartTest.Text = "Stop"
            btnPrepareTest.Enabled = False

            Selected_Answer = False
            ' 10 lies outside the option range 0 to 4 and stands for no option picked.
            SelectedAnswer = 10
            PlayQuestions = False
            StartTime = DateAndTime.Timer
            EndTime = StartTime
            ' The label counts down whole minutes from the chosen test length.
            lblRemaingTime.Text = nudTestTime.Value
            MessageTime = nudTestTime.Value
            ColorFontRem = lblRemaining.ForeColor
            ColorFontMin = lblMin2.ForeColor

            lblRemaining.Show()
            lblRemaingTime.Show()
            lblMin2.Show()

            ' Problem 1 is active first: its panel turns white, its checkbox and options are
            ' enabled, and its timing starts.
            ModGlobal.ActiveFrameNumber = 1

            pnlSolveProblemPanel(1).BackColor = Color.White
            ProblemLabel(1).BackColor = Color.White
            BlankAnswers(1).Enabled = True
            Count_Unchecked_BlankAnswer = False
            For i = 0 To 4
                MultChoiceRadioButton(1, i).Enabled = True
            Next i


            ModGlobal.StartProblem = DateAndTime.Timer

            pnlTestPanel.Focus() 'Put focus on Panel for mouse_scroll events

            ' DateAndTime.Timer gives seconds since midnight, so the test runs until the test
            ' length in minutes times 60 has passed; for 30 minutes that is 1800 seconds.
            Do While DateAndTime.Timer <= StartTime + nudTestTime.Value * 60
                ' Pumping messages lets the user scroll, click options and press Stop while this
                ' loop runs on the UI thread.
                System.Windows.Forms.Application.DoEvents()

                ' Set by a Stop click or by closing the form. The flag is reset and this run
                ' returns, leaving any grading to the Stop click.
                If ModGlobal.TestFinished = True Then
                    ModGlobal.TestFinished = False
                    Exit Sub
                End If

                For y = 1 To ModGlobal.NumberOfProblems

                    lblRemaining.ForeColor = Color.Crimson
                    lblMin2.ForeColor = Color.Crimson

                    ' Each time another 60 seconds pass, the remaining-minutes label drops by one,
                    ' e.g. from 30 to 29 after the first minute.
                    If DateAndTime.Timer >= EndTime + 60 Then
                        EndTime = EndTime + 60
                        lblRemaingTime.Text = CInt(lblRemaingTime.Text) - 1
                    End If

                    If y = 1 Then

                        ' The active panel skips the activation test and goes straight to its own
                        ' checks.
                        If y = ModGlobal.ActiveFrameNumber Then GoTo ActiveProblemAbove
                        ' Panel 1 becomes active again only when its Y lies between 1 and its
                        ' original top, which happens when the list is scrolled back to the top.
                        If ((pnlSolveProblemPanel(y).Location.Y <= PanelLocation(1)) And (pnlSolveProblemPanel(y).Location.Y > 0)) Then
                            ' Switching problems: the old panel takes the test panel colour and is
                            ' disabled, its label stays LightGreen if it was answered, and the
                            ' time since StartProblem is added to its total.
                            pnlSolveProblemPanel(ModGlobal.ActiveFrameNumber).BackColor = pnlTestPanel.BackColor
                            BlankAnswers(ModGlobal.ActiveFrameNumber).Enabled = False

                            For j = 0 To 4
                                MultChoiceRadioButton(ModGlobal.ActiveFrameNumber, j).Enabled = False
                            Next j

                            If ProblemLabel(ModGlobal.ActiveFrameNumber).BackColor = Color.LightGreen Then
                                ProblemLabel(ModGlobal.ActiveFrameNumber).BackColor = Color.LightGreen
                            Else
                                ProblemLabel(ModGlobal.ActiveFrameNumber).BackColor = pnlTestPanel.BackColor
                            End If

                            ProblemTime(ModGlobal.ActiveFrameNumber) = ProblemTime(ModGlobal.ActiveFrameNumber) + DateAndTime.Timer - StartProblem

                            ' The new panel turns white, is enabled, becomes ActiveFrameNumber and
                            ' starts its own timing; the answer trackers are reset for it.
                            pnlSolveProblemPanel(y).BackColor = Color.White
                            BlankAnswers(y).Enabled = True

                            For j = 0 To 4
                                MultChoiceRadioButton(y, j).Enabled = True
                            Next j

                            If ProblemLabel(y).BackColor = Color.LightGreen Then
                                ProblemLabel(y).BackColor = Color.LightGreen
                            Else
                                ProblemLabel(y).BackColor = Color.White
                            End If

                            ModGlobal.ActiveFrameNumber = y
                            ModGlobal.StartProblem = DateAndTime.Timer
                            SelectedAnswer = 10
                            Selected_Answer = False
                            PlayQuestions = True
                            pnlTestPanel.Focus() 'Put focus on Panel for mouse_scroll events

                        End If

                    ElseIf y = ModGlobal.NumberOfProblems Then

                        If y = ModGlobal.ActiveFrameNumber Then GoTo ActiveProblemAbove
                        ' The last panel has no lower bound, so it stays eligible even when
                        ' scrolled above the top edge. It activates once its top is in the upper
                        ' half of the test panel.
                        If pnlSolveProblemPanel(y).Location.Y <= pnlTestPanel.Height / 2 Then

                            pnlSolveProblemPanel(ModGlobal.ActiveFrameNumber).BackColor = pnlTestPanel.BackColor
                            BlankAnswers(ModGlobal.ActiveFrameNumber).Enabled = False

                            For j = 0 To 4
                                MultChoiceRadioButton(ModGlobal.ActiveFrameNumber, j).Enabled = False
                            Next j

                            If ProblemLabel(ModGlobal.ActiveFrameNumber).BackColor = Color.LightGreen Then
                                ProblemLabel(ModGlobal.ActiveFrameNumber).BackColor = Color.LightGreen
                            Else
                                ProblemLabel(ModGlobal.ActiveFrameNumber).BackColor = pnlTestPanel.BackColor
                            End If

                            ProblemTime(ModGlobal.ActiveFrameNumber) = ProblemTime(ModGlobal.ActiveFrameNumber) + DateAndTime.Timer - StartProblem

                            pnlSolveProblemPanel(y).BackColor = Color.White
                            BlankAnswers(y).Enabled = True

                            For j = 0 To 4
                                MultChoiceRadioButton(y, j).Enabled = True
                            Next j

                            If ProblemLabel(y).BackColor = Color.LightGreen Then
                                ProblemLabel(y).BackColor = Color.LightGreen
                            Else
                                ProblemLabel(y).BackColor = Color.White
                            End If

                            ModGlobal.ActiveFrameNumber = y
                            ModGlobal.StartProblem = DateAndTime.Timer
                            SelectedAnswer = 10
                            Selected_Answer = False
                            PlayQuestions = True
                            pnlTestPanel.Focus() 'Put focus on Panel for mouse_scroll events

                        End If

                    Else
                        If y = ModGlobal.ActiveFrameNumber Then GoTo ActiveProblemAbove
                        ' Any other panel activates when its top lies in the upper half of the
                        ' visible test panel, e.g. between 1 and 300 pixels for a 600-pixel-high
                        ' panel.
                        If ((pnlSolveProblemPanel(y).Location.Y <= pnlTestPanel.Height / 2) And (pnlSolveProblemPanel(y).Location.Y > 0)) Then
                            pnlSolveProblemPanel(ModGlobal.ActiveFrameNumber).BackColor = pnlTestPanel.BackColor
                            BlankAnswers(ModGlobal.ActiveFrameNumber).Enabled = False

                            For j = 0 To 4
                                MultChoiceRadioButton(ModGlobal.ActiveFrameNumber, j).Enabled = False
                            Next j

                            If ProblemLabel(ModGlobal.ActiveFrameNumber).BackColor = Color.LightGreen Then
                                ProblemLabel(ModGlobal.ActiveFrameNumber).BackColor = Color.LightGreen
                            Else
                                ProblemLabel(ModGlobal.ActiveFrameNumber).BackColor = pnlTestPanel.BackColor
                            End If

                            ProblemTime(ModGlobal.ActiveFrameNumber) = ProblemTime(ModGlobal.ActiveFrameNumber) + DateAndTime.Timer - StartProblem

                            pnlSolveProblemPanel(y).BackColor = Color.White
                            BlankAnswers(y).Enabled = True

                            For j = 0 To 4
                                MultChoiceRadioButton(y, j).Enabled = True
                            Next j

                            If ProblemLabel(y).BackColor = Color.LightGreen Then
                                ProblemLabel(y).BackColor = Color.LightGreen
                            Else
                                ProblemLabel(y).BackColor = Color.White
                            End If

                            ModGlobal.ActiveFrameNumber = y
                            ModGlobal.StartProblem = DateAndTime.Timer
                            SelectedAnswer = 10
                            Selected_Answer = False
                            PlayQuestions = True
                            pnlTestPanel.Focus() 'Put focus on Panel for mouse_scroll events

                        End If

                    End If

' The checks below run only for the active panel: withdrawing an answer, remembering the pick,
' timeout, beeper warnings and spotting a new pick.
ActiveProblemAbove:

                    If (y = ModGlobal.ActiveFrameNumber) Then

                        ' Unticking the checkbox on an answered problem withdraws the answer: all
                        ' options are cleared and the label returns to blue on white.
                        If BlankAnswers(y).Checked = False And ProblemLabel(y).ForeColor = Color.Black Then

                            For j = 0 To 4
                                MultChoiceRadioButton(y, j).Checked = False
                            Next j

                            ProblemLabel(y).ForeColor = Color.Blue
                            ProblemLabel(y).BackColor = Color.White
                            BlankAnswers(y).Checked = False
                            Count_Unchecked_BlankAnswer = False

                        End If

                        ' Once any switch has happened, an answered active problem records the
                        ' index of its checked option in SelectedAnswer on each pass.
                        If PlayQuestions = True Then

                            If ProblemLabel(y).ForeColor = Color.Black Then
                                Selected_Answer = True
                                For j = 0 To 4
                                    If MultChoiceRadioButton(y, j).Checked = True Then
                                        SelectedAnswer = j
                                    End If
                                Next j
                            End If

                        End If


                        ' If time runs out while this problem is active, its last stretch is added
                        ' to its total and control jumps past the loop to the time's-up message.
                        If DateAndTime.Timer >= StartTime + nudTestTime.Value * 60 Then


                            ProblemTime(y) = ProblemTime(y) + DateAndTime.Timer - StartProblem
                            ProblemLabel(y).ForeColor = Color.Blue
                            pnlSolveProblemPanel(y).BackColor = pnlTestPanel.BackColor

                            If ProblemLabel(y).BackColor = Color.LightGreen Then
                                ProblemLabel(y).BackColor = Color.LightGreen
                                ProblemLabel(y).ForeColor = Color.Black
                            Else
                                ProblemLabel(y).BackColor = Color.White
                            End If

                            GoTo TestTime_isUP

                        Else

                            System.Windows.Forms.Application.DoEvents()

                            ' Beeper thresholds, in seconds spent on this problem: Basic 10, 30
                            ' and 60; Medium 30, 60 and 90; Hard 60, 90 and 120. Any other level
                            ' string leaves them at their previous values, which start at 0.
                            If cbxBeeper.Checked = True Then

                                Dim ProblemLevel As String = ModGlobal.LevelProblem(ModGlobal.ActiveFrameNumber)

                                If ProblemLevel = "Basic" Then
                                    ProblemSecondsFirstBeep = 10
                                    ProblemSecondsSecondBeep = 30
                                    ProblemSecondsThirdBeep = 60

                                ElseIf ProblemLevel = "Medium" Then
                                    ProblemSecondsFirstBeep = 30
                                    ProblemSecondsSecondBeep = 60
                                    ProblemSecondsThirdBeep = 90

                                ElseIf ProblemLevel = "Hard" Then
                                    ProblemSecondsFirstBeep = 60
                                    ProblemSecondsSecondBeep = 90
                                    ProblemSecondsThirdBeep = 120
                                End If


                                ' ProblemTime is topped up and StartProblem moved to the same instant
                                ' on each pass, so ProblemTime always holds the running total for this
                                ' problem.
                                Dim PassTime As Double = DateAndTime.Timer
                                ProblemTime(y) = ProblemTime(y) + PassTime - StartProblem
                                ModGlobal.StartProblem = PassTime

                                ' Because of ElseIf, at most one warning sounds per pass, and each
                                ' flag makes its warning sound once per problem. A Medium problem
                                ' that first reaches 65 seconds with no warning yet gives three
                                ' beeps now and the double set on the next pass.
                                If (ProblemTime(y) >= ProblemSecondsFirstBeep) And (Problem_Beep_level(y, 0) = False) Then

                                    For k = 1 To 3
                                        Beep()
                                    Next k

                                    Problem_Beep_level(y, 0) = True


                                ElseIf (ProblemTime(y) >= ProblemSecondsSecondBeep) And (Problem_Beep_level(y, 1) = False) Then

                                    For k = 1 To 3
                                        Beep()
                                    Next k

                                    ' Sleep pauses the UI thread between beep groups, so the form
                                    ' does not respond for that second.
                                    Threading.Thread.Sleep(1000)

                                    For k = 1 To 3
                                        Beep()
                                    Next k

                                    Problem_Beep_level(y, 1) = True

                                ElseIf (ProblemTime(y) >= ProblemSecondsThirdBeep) And (Problem_Beep_level(y, 2) = False) Then

                                    For k = 1 To 3
                                        Beep()
                                    Next k

                                    Threading.Thread.Sleep(1000)

                                    For k = 1 To 3
                                        Beep()
                                    Next k

                                    Threading.Thread.Sleep(1000)

                                    For k = 1 To 3
                                        Beep()
                                    Next k

                                    Problem_Beep_level(y, 2) = True


                                End If
                            End If    'cbxBeeper.Checked = True

                            ' A checked option marks the problem answered: the label turns black
                            ' on LightGreen, which grading later treats as the answered state, and
                            ' the checkbox is ticked so it can be used to withdraw the answer.
                            For logic = 0 To 4


                                If MultChoiceRadioButton(y, logic).Checked = True Then

                                    If Selected_Answer = True Then
                                        If logic + 1 <> SelectedAnswer Then
                                            ProblemLabel(y).ForeColor = Color.Black
                                            ProblemLabel(y).BackColor = Color.LightGreen
                                            BlankAnswers(y).Checked = True
                                            Exit For
                                        End If
                                    ElseIf Selected_Answer = False Then
                                        ProblemLabel(y).ForeColor = Color.Black
                                        ProblemLabel(y).BackColor = Color.LightGreen
                                        BlankAnswers(y).Checked = True
                                        Exit For
                                    End If
                                End If

                            Next logic

                            ' The flag is set once any option has been found checked and is
                            ' cleared only when an answer is withdrawn. So the checkbox is forced
                            ' off only while nothing has been picked since then.
                            For logic = 0 To 4
                                If MultChoiceRadioButton(y, logic).Checked = True Then
                                    Count_Unchecked_BlankAnswer = True
                                    Exit For
                                End If
                            Next logic

                            If Count_Unchecked_BlankAnswer = False Then BlankAnswers(y).Checked = False

                        End If

                    End If

                Next y

            Loop

' Reached by the GoTo, or by falling out of the loop when its time check fails first.
TestTime_isUP:

            TestLength = "TIME'S UP! END OF THE TEST!"
            MessageBox.Show(TestLength, "Status")

        End If 'If btnStartTest.Text = 'Stop' Then

        ' Finishing code shared by timeout and Stop: it marks the test finished, restores the
        ' buttons and countdown labels, and re-enables the settings.
        ModGlobal.TestFinished = True
        btnPrepareTest.Enabled = True
        btnStartTest.Text = "Start"
        ' Start stays disabled until another test is prepared.
        btnStartTest.Enabled = False
        btnStartTest.Update()
        lblRemaingTime.Text = MessageTime
        lblRemaining.ForeColor = ColorFontRem
        lblMin2.ForeColor = ColorFontMin
        lblRemaining.Update()
        lblMin.Update()
        lblRemaining.Hide()
        lblRemaingTime.Hide()
        lblMin2.Hide()

        cmbTestType.Enabled = True
        cmbSelectTopic.Enabled = True
        nudBasic.Enabled = True
        nudHard.Enabled = True
        nudMedium.Enabled = True
        nudQuestionNumber.Enabled = True
        nudTestTime.Enabled = True
        cbxBeeper.Enabled = True
        cbxRepeatSolvedProblem.Enabled = True

        'Check Answers - Green Background
        For n = 1 To ModGlobal.NumberOfProblems
            pnlSolveProblemPanel(n).BackColor = Color.White
            If ProblemLabel(n).BackColor = Color.LightGreen Then
                ProblemLabel(n).BackColor = Color.LightGreen
                ProblemLabel(n).ForeColor = Color.Black

            Else

                ProblemLabel(n).BackColor = Color.White
                Num_Solved = Num_Solved + 1
            End If
        Next n

        ' If nothing was answered, the colours are reset, the last active panel is disabled, and
        ' no session is saved or reported.
        If Num_Solved = ModGlobal.NumberOfProblems Then
            For logic = 1 To ModGlobal.NumberOfProblems
                ProblemLabel(logic).BackColor = pnlTestPanel.BackColor
                ProblemLabel(logic).ForeColor = Color.Blue
                pnlSolveProblemPanel(logic).BackColor = pnlTestPanel.BackColor
            Next logic

            For j = 0 To 4
                MultChoiceRadioButton(ModGlobal.ActiveFrameNumber, j).Enabled = False
            Next j

            BlankAnswers(ModGlobal.ActiveFrameNumber).Enabled = False
            ProblemLabel(ModGlobal.ActiveFrameNumber).BackColor = pnlTestPanel.BackColor

        Else

            ' TestFinished is True at this point.
            CorrectAnswers(ModGlobal.TestFinished)

        End If

    End Sub

    ''' <summary>
    ''' Grades the finished test on screen and saves it. It inserts a Sessions row and one
    ''' Session_Problems row per answered problem, reloads this student's session list with the
    ''' newest one selected, and then opens the time report.
    ''' </summary>
    Private Sub CorrectAnswers(ByVal TestFinished As Boolean)

        Dim MySQL_SaveSession As New MySqlDataAdapter
        Dim TestGraded As Boolean
        Dim retrieveDB As DataSet = New DataSet
        Dim retrieveSession As DataSet = New DataSet
        Dim conn As MySqlConnection
        Dim cmd As MySqlCommand
        Dim saveSessionQuery As String
        Dim session_id As Integer
        TestGraded = True


        ' TestGraded is cleared once the session list has been reloaded, or once an error has
        ' been shown, so the pass runs once.
        Do While TestGraded = True

            Dim frmStatusMessage As New frmStatus
            frmStatusMessage.Show("Saving session problems...")
            ' The bar counts the problems graded.
            frmStatusMessage.prbStatus.Maximum = NumberOfProblems

            Try
                conn = New MySqlConnection(ConnectionString)
                conn.Open()

                Dim selectQuery As String
                selectQuery = "SELECT MAX(Session_ID) FROM Sessions"
                MySQL_SaveSession = New MySqlDataAdapter(selectQuery, conn)
                MySQL_SaveSession.Fill(retrieveDB)

                'Assign Session_ID Value for a test
                If retrieveDB.Tables(0).Rows(0).Item(0).ToString = "" Then
                    session_id = session_id + 1
                Else
                    session_id = CInt(retrieveDB.Tables(0).Rows(0).Item(0).ToString)
                    session_id = session_id + 1
                End If


                'save each session as a new entry in 'Sessions' table
                saveSessionQuery = "INSERT INTO Sessions VALUES (" & _
                    "'" & session_id & "', " & _
                    "@StudentID, " & _
                    "DATE_ADD(SYSDATE(), INTERVAL 1 HOUR) )"

                ' The session time is computed by MySQL as the server clock plus one hour, and the
                ' new row is tied to the signed-in student.
                cmd = New MySqlCommand(saveSessionQuery, conn)
                cmd.Parameters.AddWithValue("@StudentID", ModGlobal.ActiveStudentID)
                cmd.ExecuteNonQuery()
                cmd.Dispose()

                ' Reset before counting the correct answers of this test.
                ModGlobal.countSolvedProblems = 0

                For i As Integer = 1 To ModGlobal.NumberOfProblems
                    For j As Integer = 0 To 4

                        ' Only a checked option is graded. Mid takes the third character of text
                        ' such as " (C) ", which is C, and compares it with the stored answer.
                        If MultChoiceRadioButton(i, j).Checked = True Then


                            'correctional answer: turns green; incorrect answer: turns red
                            If Mid(MultChoiceRadioButton(i, j).Text, 3, 1) = Correct_Answer(i) Then
                                MultChoiceRadioButton(i, j).BackColor = Color.LightGreen
                                ModGlobal.AnswerStatus(i) = "Pass"
                                countSolvedProblems += 1
                                ' Math.Round with no mode rounds halves to even, so 12.5 seconds
                                ' is stored as 12 and 13.5 as 14.
                                ModGlobal.ProblemTime(i) = Math.Round(ModGlobal.ProblemTime(i), 0)

                                'put the correct problems in 'Session_Problems' table
                                If ProblemLabel(i).BackColor = Color.LightGreen Then

                                    ' The row is written only when the label is LightGreen, the
                                    ' answered state set during the test. Its columns are the
                                    ' session, the problem, the rounded seconds and Pass.
                                    saveSessionQuery = "INSERT INTO Session_Problems VALUES (" & _
                                                        session_id & ", '" & _
                                                        Array_Problem_ID(i) & "', '" & _
                                                        ModGlobal.ProblemTime(i) & "', '" & _
                                                        ModGlobal.AnswerStatus(i) & "')"

                                    cmd = New MySqlCommand(saveSessionQuery, conn)
                                    cmd.ExecuteNonQuery()
                                    cmd.Dispose()

                                End If

                            Else
                                ' A wrong pick turns red and is saved as Fail under the same
                                ' answered condition.
                                MultChoiceRadioButton(i, j).BackColor = Color.Red
                                ModGlobal.AnswerStatus(i) = "Fail"
                                ModGlobal.ProblemTime(i) = Math.Round(ModGlobal.ProblemTime(i), 0)

                                'put the incorrect problems in 'Session_Problems' table
                                If ProblemLabel(i).BackColor = Color.LightGreen Then

                                    saveSessionQuery = "INSERT INTO Session_Problems VALUES (" & _
                                                        session_id & ", '" & _
                                                        Array_Problem_ID(i) & "', '" & _
                                                        ModGlobal.ProblemTime(i) & "', '" & _
                                                        ModGlobal.AnswerStatus(i) & "')"

                                    cmd = New MySqlCommand(saveSessionQuery, conn)
                                    cmd.ExecuteNonQuery()
                                    cmd.Dispose()

                                End If

                            End If

                        End If

                        ' Whatever was picked, the correct option is shaded green in every
                        ' problem, so a wrong answer shows red beside the green correct one.
                        If Mid(MultChoiceRadioButton(i, j).Text, 3, 1) = Correct_Answer(i) Then

                            MultChoiceRadioButton(i, j).BackColor = Color.LightGreen

                        End If

                    Next

                    ' After grading, each header shows the problem's level, e.g. "3. Hard".
                    ProblemLabel(i).Text = i & ". " & ModGlobal.LevelProblem(i)

                    frmStatusMessage.prbStatus.Value = i

                Next i
                ' A fresh connection reads back this student's session times, now including the
                ' one just inserted.
                conn.Close()
                conn = New MySqlConnection(ConnectionString)
                conn.Open()

                Dim retrieveSessionDatabase As String
                retrieveSessionDatabase = "SELECT Session_DateTime FROM Sessions WHERE Student_ID = @StudentID" & " ORDER BY Session_DateTime ASC"
                MySQL_SaveSession = New MySqlDataAdapter(retrieveSessionDatabase, conn)
                MySQL_SaveSession.SelectCommand.Parameters.AddWithValue("@StudentID", ModGlobal.ActiveStudentID)
                MySQL_SaveSession.Fill(retrieveSession)

                Dim dt As DataTable = retrieveSession.Tables(0)
                Dim dv As DataView = dt.DefaultView

                cmbTestSessions.Items.Clear()

                ' Rows arrive in ascending time, so adding them backwards lists the newest first;
                ' the newest row is then selected as the current session.
                For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                    cmbTestSessions.Items.Add(dv(i)(0).ToString.TrimEnd)
                Next i

                If dv.Count <> 0 Then
                    Dim DateSession As DateTime
                    cmbTestSessions.Text = dv(dt.Rows.Count - 1)(0).ToString.TrimEnd
                    DateSession = Convert.ToDateTime(cmbTestSessions.Text)
                    ' DateofTest holds the selected session's date in the short date format of the
                    ' current culture.
                    ModGlobal.DateofTest = DateSession.ToString("d")
                    ' With at least one session listed, the review buttons become usable.
                    btnAllProblems.Enabled = True
                    btnFailProblems.Enabled = True
                End If

                cmbTestSessions.Update()

                TestGraded = False

                conn.Close()
                conn.Dispose()

            Catch sqle As MySqlException
                If ConnectionString = SQL_CONNECTION_STRING Then
                    frmStatusMessage.Close()
                    MsgBox("Unable to connect to server")
                    frmStatusMessage.Close()
                    TestGraded = False
                    If conn IsNot Nothing Then conn.Dispose()
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "General Error")
                TestGraded = False
                If conn IsNot Nothing Then conn.Dispose()
            End Try
            ' Closes the status form for this pass, including on the paths where a handler has
            ' already closed it.
            frmStatusMessage.Close()

        Loop

        ' The time report opens after the loop, whether or not the save succeeded.
        frmTimeSpent.Show()

        ' TopMost keeps the report in front of this form.
        frmTimeSpent.TopMost = True


        pnlTestPanel.Focus() 'Put focus on Panel for mouse_scroll events

    End Sub

    ''' <summary>
    ''' Changing the total spreads it over the levels in thirds: Hard and Medium each get the whole
    ''' part of total / 3, and Basic gets the rest, so 11 becomes 3, 3 and 5.
    ''' </summary>
    Private Sub nudQuestionNumber_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudQuestionNumber.ValueChanged

        If DontChangeBMH_Number = False Then

            nudHard.Value = Int(nudQuestionNumber.Value / 3)
            nudMedium.Value = Int(nudQuestionNumber.Value / 3)
            nudBasic.Value = nudQuestionNumber.Value - nudHard.Value - nudMedium.Value

        End If

        ' ValueChanged fires only when the value actually changes, so the level boxes also clear
        ' the flag themselves after writing the total.
        DontChangeBMH_Number = False

    End Sub

    ''' <summary>
    ''' The Click and LostFocus handlers on each level box all do the same work. They set the total
    ''' to the sum of the three levels while the flag is up, then copy this level's count to
    ''' ModGlobal. With 4, 3 and 3, the total becomes 10 and the split is kept.
    ''' </summary>
    Private Sub nudBasic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudBasic.Click
        DontChangeBMH_Number = True

        nudQuestionNumber.Value = nudBasic.Value + nudHard.Value + nudMedium.Value
        DontChangeBMH_Number = False
        ModGlobal.NumberBasic = nudBasic.Value

    End Sub

    Private Sub nudMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMedium.Click
        DontChangeBMH_Number = True

        nudQuestionNumber.Value = nudBasic.Value + nudHard.Value + nudMedium.Value
        DontChangeBMH_Number = False
        ModGlobal.NumberMedium = nudMedium.Value

    End Sub

    Private Sub nudHard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudHard.Click
        DontChangeBMH_Number = True

        nudQuestionNumber.Value = nudBasic.Value + nudHard.Value + nudMedium.Value
        DontChangeBMH_Number = False
        ModGlobal.NumberHard = nudHard.Value

    End Sub

    Private Sub nudBasic_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudBasic.GotFocus

    End Sub

    ''' <summary>
    ''' LostFocus repeats the Click sync when focus leaves the Basic box.
    ''' </summary>
    Private Sub nudBasic_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudBasic.LostFocus
        DontChangeBMH_Number = True

        nudQuestionNumber.Value = nudBasic.Value + nudHard.Value + nudMedium.Value
        DontChangeBMH_Number = False
        ModGlobal.NumberBasic = nudBasic.Value

    End Sub

    Private Sub nudMedium_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMedium.LostFocus
        DontChangeBMH_Number = True

        nudQuestionNumber.Value = nudBasic.Value + nudHard.Value + nudMedium.Value
        DontChangeBMH_Number = False
        ModGlobal.NumberMedium = nudMedium.Value

    End Sub

    Private Sub nudHard_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudHard.LostFocus
        DontChangeBMH_Number = True

        nudQuestionNumber.Value = nudBasic.Value + nudHard.Value + nudMedium.Value
        DontChangeBMH_Number = False
        ModGlobal.NumberHard = nudHard.Value

    End Sub


    ''' <summary>
    ''' Rebuilds the session selected in cmbTestSessions for review. It loads that session's saved
    ''' problems, or only the failed ones when RetrieveFailedProblems is set, and lays them out in
    ''' read-only panels sized by the form height.
    ''' </summary>
    Private Sub btnAllProblems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllProblems.Click


        Dim selectQuery As String = ""
        Dim da As MySqlDataAdapter = New MySqlDataAdapter
        Dim conn As MySqlConnection
        Dim ds As New DataSet
        Dim dt As DataTable
        Dim dv As DataView
        Dim downloadPreviousTest As Boolean
        Dim h As Integer
        Dim y As Integer


        Dim myWebClient As New WebClient
        Dim myStreamBitMapPicture As Stream = Nothing
        Dim myStreamPictureA As Stream = Nothing
        Dim myStreamPictureB As Stream = Nothing
        Dim myStreamPictureC As Stream = Nothing
        Dim myStreamPictureD As Stream = Nothing
        Dim myStreamPictureE As Stream = Nothing
        Dim AnswerSeparation As Integer
        Dim frmStatusMessage As frmStatus
        Dim BottomPositionAnswers As Integer
        Dim FreePixels As Integer
        Dim upPosition As Integer

        ' Slot data, the time report and the panels are all cleared before the login check, so
        ' they are cleared even when nobody is signed in.
        ReDim Array_Problem_ID(100)
        ReDim Array_TopicID(100)
        ReDim Correct_Answer(100)
        ReDim ModGlobal.LevelProblem(100)
        ReDim ModGlobal.TopicProblem(100)
        ReDim ModGlobal.ProblemTime(100)
        ReDim ModGlobal.AnswerStatus(100)

        frmTimeSpent.Close()
        pnlTestPanel.Controls.Clear()

        If SuccessLogin = False Then
            Exit Sub
        End If

        ' Marks review mode, which View Answers and Report require.
        AllProblems_FailedProblemsClicked = True
        ' Recounted below from the saved Pass rows.
        countSolvedProblems = 0

        frmStatusMessage = New frmStatus
        frmStatusMessage.Show("Downloading problems from server...")

        downloadPreviousTest = True

        Do While downloadPreviousTest = True
            Try
                conn = New MySqlConnection(ConnectionString)
                conn.Open()


                ' Joins each saved problem of the chosen session with its problem and topic rows.
                ' The session is found by its exact date and time together with this student's ID.
                selectQuery = "select p.Problem_ID, p.Topic_ID, p.Level_Problem, p.Correct_Answer, p.Test_Type, t.Topic_Name, sp.Time_Spent, sp.Problem_Status"
                selectQuery = selectQuery + " from Session_Problems sp, Problems p, Topics t WHERE (p.Problem_ID = sp.Problem_ID)"
                selectQuery = selectQuery + " and sp.Session_ID in (select Session_ID FROM Sessions"
                selectQuery = selectQuery + " WHERE Session_DateTime= @SessionDateTime"
                selectQuery = selectQuery + " AND Student_ID= @StudentID) and p.Topic_ID = t.Topic_ID "

                If RetrieveFailedProblems = True Then selectQuery = selectQuery + " AND sp.Problem_Status = 'Fail'"

                da = New MySqlDataAdapter(selectQuery, conn)
                ' The combo text is turned back into a DateTime and written in the yyyy-MM-dd
                ' HH:mm:ss form that MySQL uses for datetime values.
                da.SelectCommand.Parameters.AddWithValue("@SessionDateTime", Convert.ToDateTime(cmbTestSessions.Text).ToString("yyyy-MM-dd HH:mm:ss"))
                da.SelectCommand.Parameters.AddWithValue("@StudentID", ModGlobal.ActiveStudentID)
                da.Fill(ds)
                dt = ds.Tables(0)
                dv = dt.DefaultView


                ' No failed rows ends the review with a message. If all problems were requested
                ' and no rows came back, dv(0) below throws and the general handler reports it.
                If RetrieveFailedProblems = True And dv.Count = 0 Then
                    frmStatusMessage.Close()
                    MessageBox.Show("There are no failed problems for this Session.", "Warning")
                    RetrieveFailedProblems = False
                    downloadPreviousTest = False
                    conn.Close()
                    conn.Dispose()
                    da.Dispose()
                    ds.Dispose()
                    dt.Dispose()
                    dv.Dispose()
                    Exit Sub
                Else

                    ' The session's test type, taken from the first row, picks the image folder
                    ' below: SAT, or SHSAT for anything else.
                    cmbTestType.Text = dv(0)(4).ToString.Trim

                    For problemCount As Integer = 1 To dv.Count
                        Array_Problem_ID(problemCount) = CInt(dv(problemCount - 1)(0).ToString.Trim)
                        Array_TopicID(problemCount) = CInt(dv(problemCount - 1)(1).ToString.Trim)
                        ModGlobal.LevelProblem(problemCount) = dv(problemCount - 1)(2).ToString
                        Correct_Answer(problemCount) = dv(problemCount - 1)(3).ToString
                        ModGlobal.TopicProblem(problemCount) = ModGlobal.Topic(Array_TopicID(problemCount))
                        ' The saved time is in whole seconds, and AnswerStatus is Pass or Fail as
                        ' written by CorrectAnswers.
                        ModGlobal.ProblemTime(problemCount) = CInt(dv(problemCount - 1)(6).ToString.Trim)
                        ModGlobal.AnswerStatus(problemCount) = dv(problemCount - 1)(7).ToString

                        If ModGlobal.AnswerStatus(problemCount) = "Pass" Then
                            countSolvedProblems += 1
                        End If

                    Next problemCount

                    Dim DateSession As DateTime
                    DateSession = Convert.ToDateTime(cmbTestSessions.Text)
                    ModGlobal.DateofTest = DateSession.ToString("d")

                    ' The review size is the row count, so a failed-only review numbers its
                    ' problems from 1 without gaps.
                    ModGlobal.NumberOfProblems = dv.Count

                    downloadPreviousTest = False
                    conn.Close()
                    conn.Dispose()
                    da.Dispose()
                    ds.Dispose()
                    dt.Dispose()
                    dv.Dispose()

                End If

            Catch sqle As MySqlException
                ' Database errors here end the review at once, without the connection-string check
                ' used elsewhere, and clear the failed-only flag.
                MsgBox(sqle.Message, MsgBoxStyle.Critical, "Unable to connect to server")
                If conn IsNot Nothing Then conn.Dispose()
                frmStatusMessage.Close()
                RetrieveFailedProblems = False
                Exit Sub

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "General Error")
                If conn IsNot Nothing Then conn.Dispose()
                frmStatusMessage.Close()
                RetrieveFailedProblems = False
                Exit Sub

            End Try
        Loop

        h = 0
        y = 0
        ' Layout starts only after the data loop. h tracks the Y inside the current panel and y
        ' the Y of the panel in the test area.
        frmStatusMessage.prbStatus.Maximum = ModGlobal.NumberOfProblems

        For x As Integer = 1 To ModGlobal.NumberOfProblems

            If x = 1 Then
                y = y + 20
            Else
                y = y + pnlSolveProblemPanel(x - 1).Height + 20
            End If

            ' Panel height and option spacing are chosen by the form's outer height. Each listed
            ' height starts a band that runs up to the next one, and any smaller height takes the
            ' smallest layout.
            If Me.Size.Height > 1002 Then
                BottomPositionAnswers = 800
                upPosition = 10
            ElseIf Me.Size.Height = 1002 Then
                BottomPositionAnswers = 800
                upPosition = 10
            ElseIf Me.Size.Height >= 938 Then
                BottomPositionAnswers = 740
                upPosition = 5
            ElseIf Me.Size.Height >= 842 Then
                ' For example, a form 900 pixels high falls in this band, giving 640-pixel panels
                ' and no extra option spacing.
                BottomPositionAnswers = 640
                upPosition = 0
            ElseIf Me.Size.Height >= 746 Then
                BottomPositionAnswers = 550
                upPosition = 0
            Else
                BottomPositionAnswers = 450
                upPosition = 0
            End If

            pnlSolveProblemPanel(x) = New Panel
            pnlSolveProblemPanel(x).Location = New System.Drawing.Point(20, y)
            ' Unlike prepared tests, these panels have a fixed height and no AutoSize.
            pnlSolveProblemPanel(x).Size = New System.Drawing.Size(941, BottomPositionAnswers)
            pnlSolveProblemPanel(x).BackColor = Color.White
            pnlSolveProblemPanel(x).BorderStyle = BorderStyle.FixedSingle
            ' The header and problem picture sit 20 pixels below the panel top.
            h = h + 20

            ProblemLabel(x) = New Label
            ProblemLabel(x).Location = New System.Drawing.Point(20, h)
            ProblemLabel(x).Width = 120
            ProblemLabel(x).Text = x & "."

            ProblemLabel(x).BackColor = pnlTestPanel.BackColor
            ProblemLabel(x).ForeColor = Color.Blue
            pnlSolveProblemPanel(x).Controls.Add(ProblemLabel(x))

            PictureBox(x) = New PictureBox
            PictureBox(x).Location = New System.Drawing.Point(140, h)
            PictureBox(x).AutoSize = True
            pnlSolveProblemPanel(x).Controls.Add(PictureBox(x))

            If cmbTestType.Text = "SAT" Then
                myStreamBitMapPicture = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SAT/" & Array_TopicID(x) & "/" & Array_Problem_ID(x) & ".gif"))
            Else
                myStreamBitMapPicture = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SHSAT/" & Array_TopicID(x) & "/" & Array_Problem_ID(x) & ".gif"))
            End If

            PictureBox(x).Image = Drawing.Image.FromStream(myStreamBitMapPicture)

            TempPictureBox = New PictureBox
            TempPictureBox.Location = New System.Drawing.Point(140, 400)
            TempPictureBox.AutoSize = True

            If cmbTestType.Text = "SAT" Then
                myStreamPictureA = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SAT/" & Array_TopicID(x) & "/Answers/" & Array_Problem_ID(x) & "A.gif"))
            Else
                myStreamPictureA = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SHSAT/" & Array_TopicID(x) & "/Answers/" & Array_Problem_ID(x) & "A.gif"))
            End If

            TempPictureBox.Image = Drawing.Image.FromStream(myStreamPictureA)

            ' As in GenerateTest, the scratch box only totals the heights of the five answer
            ' pictures.
            AnswerSeparation = AnswerSeparation + TempPictureBox.Height
            TempPictureBox.Image.Dispose()

            If cmbTestType.Text = "SAT" Then
                myStreamPictureB = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SAT/" & Array_TopicID(x) & "/Answers/" & Array_Problem_ID(x) & "B.gif"))
            Else
                myStreamPictureB = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SHSAT/" & Array_TopicID(x) & "/Answers/" & Array_Problem_ID(x) & "B.gif"))
            End If

            TempPictureBox.Image = Drawing.Image.FromStream(myStreamPictureB)
            AnswerSeparation = AnswerSeparation + TempPictureBox.Height
            TempPictureBox.Image.Dispose()

            If cmbTestType.Text = "SAT" Then
                myStreamPictureC = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SAT/" & Array_TopicID(x) & "/Answers/" & Array_Problem_ID(x) & "C.gif"))
            Else
                myStreamPictureC = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SHSAT/" & Array_TopicID(x) & "/Answers/" & Array_Problem_ID(x) & "C.gif"))
            End If

            TempPictureBox.Image = Drawing.Image.FromStream(myStreamPictureC)
            AnswerSeparation = AnswerSeparation + TempPictureBox.Height
            TempPictureBox.Image.Dispose()

            If cmbTestType.Text = "SAT" Then
                myStreamPictureD = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SAT/" & Array_TopicID(x) & "/Answers/" & Array_Problem_ID(x) & "D.gif"))
            Else
                myStreamPictureD = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SHSAT/" & Array_TopicID(x) & "/Answers/" & Array_Problem_ID(x) & "D.gif"))
            End If

            TempPictureBox.Image = Drawing.Image.FromStream(myStreamPictureD)
            AnswerSeparation = AnswerSeparation + TempPictureBox.Height
            TempPictureBox.Image.Dispose()

            If cmbTestType.Text = "SAT" Then
                myStreamPictureE = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SAT/" & Array_TopicID(x) & "/Answers/" & Array_Problem_ID(x) & "E.gif"))
            Else
                myStreamPictureE = New IO.MemoryStream(myWebClient.DownloadData("http://images.example/Problems_SHSAT/" & Array_TopicID(x) & "/Answers/" & Array_Problem_ID(x) & "E.gif"))
            End If

            TempPictureBox.Image = Drawing.Image.FromStream(myStreamPictureE)
            AnswerSeparation = AnswerSeparation + TempPictureBox.Height
            TempPictureBox.Image.Dispose()

            TempPictureBox.Dispose()

            ' FreePixels pushes the checkbox down so the options end 57 pixels above the panel
            ' bottom. With 640-pixel panels, no spacing and 200 pixels of answers, FreePixels is
            ' 333, the checkbox sits at 353, option A at 383, and option E ends at 583.
            FreePixels = BottomPositionAnswers - 60 - 17 - 30 - (4 * upPosition) - AnswerSeparation
            h = h + FreePixels

            BlankAnswers(x) = New CheckBox
            BlankAnswers(x).Location = New System.Drawing.Point(140, h)
            BlankAnswers(x).AutoSize = True
            BlankAnswers(x).Checked = False
            BlankAnswers(x).Enabled = False
            BlankAnswers(x).Text = "Uncheck to leave the answers blank"
            pnlSolveProblemPanel(x).Controls.Add(BlankAnswers(x))

            h = h + 30
            MultChoiceRadioButton(x, 0) = New RadioButton
            MultChoiceRadioButton(x, 0).Location = New System.Drawing.Point(140, h)
            MultChoiceRadioButton(x, 0).AutoSize = True
            ' Options stay disabled, because review panels are for viewing only.
            MultChoiceRadioButton(x, 0).Enabled = False
            MultChoiceRadioButton(x, 0).Text = " (A) "
            pnlSolveProblemPanel(x).Controls.Add(MultChoiceRadioButton(x, 0))

            PictureBoxAnswers(x, 0) = New PictureBox
            PictureBoxAnswers(x, 0).Location = New System.Drawing.Point(250, h)
            PictureBoxAnswers(x, 0).AutoSize = True
            pnlSolveProblemPanel(x).Controls.Add(PictureBoxAnswers(x, 0))
            PictureBoxAnswers(x, 0).Image = Drawing.Image.FromStream(myStreamPictureA)
            h = h + PictureBoxAnswers(x, 0).Height + upPosition

            MultChoiceRadioButton(x, 1) = New RadioButton
            MultChoiceRadioButton(x, 1).Location = New System.Drawing.Point(140, h)
            MultChoiceRadioButton(x, 1).AutoSize = True
            MultChoiceRadioButton(x, 1).Enabled = False
            MultChoiceRadioButton(x, 1).Text = " (B) "
            pnlSolveProblemPanel(x).Controls.Add(MultChoiceRadioButton(x, 1))

            PictureBoxAnswers(x, 1) = New PictureBox
            PictureBoxAnswers(x, 1).Location = New System.Drawing.Point(250, h)
            PictureBoxAnswers(x, 1).AutoSize = True
            pnlSolveProblemPanel(x).Controls.Add(PictureBoxAnswers(x, 1))
            PictureBoxAnswers(x, 1).Image = Drawing.Image.FromStream(myStreamPictureB)
            h = h + PictureBoxAnswers(x, 1).Height + upPosition


            MultChoiceRadioButton(x, 2) = New RadioButton
            MultChoiceRadioButton(x, 2).Location = New System.Drawing.Point(140, h)
            MultChoiceRadioButton(x, 2).AutoSize = True
            MultChoiceRadioButton(x, 2).Enabled = False
            MultChoiceRadioButton(x, 2).Text = " (C) "
            pnlSolveProblemPanel(x).Controls.Add(MultChoiceRadioButton(x, 2))

            PictureBoxAnswers(x, 2) = New PictureBox
            PictureBoxAnswers(x, 2).Location = New System.Drawing.Point(250, h)
            PictureBoxAnswers(x, 2).AutoSize = True
            pnlSolveProblemPanel(x).Controls.Add(PictureBoxAnswers(x, 2))
            PictureBoxAnswers(x, 2).Image = Drawing.Image.FromStream(myStreamPictureC)
            h = h + PictureBoxAnswers(x, 2).Height + upPosition


            MultChoiceRadioButton(x, 3) = New RadioButton
            MultChoiceRadioButton(x, 3).Location = New System.Drawing.Point(140, h)
            MultChoiceRadioButton(x, 3).AutoSize = True
            MultChoiceRadioButton(x, 3).Enabled = False
            MultChoiceRadioButton(x, 3).Text = " (D) "
            pnlSolveProblemPanel(x).Controls.Add(MultChoiceRadioButton(x, 3))

            PictureBoxAnswers(x, 3) = New PictureBox
            PictureBoxAnswers(x, 3).Location = New System.Drawing.Point(250, h)
            PictureBoxAnswers(x, 3).AutoSize = True
            pnlSolveProblemPanel(x).Controls.Add(PictureBoxAnswers(x, 3))
            PictureBoxAnswers(x, 3).Image = Drawing.Image.FromStream(myStreamPictureD)
            h = h + PictureBoxAnswers(x, 3).Height + upPosition


            MultChoiceRadioButton(x, 4) = New RadioButton
            MultChoiceRadioButton(x, 4).Location = New System.Drawing.Point(140, h)
            MultChoiceRadioButton(x, 4).AutoSize = True
            MultChoiceRadioButton(x, 4).Enabled = False
            MultChoiceRadioButton(x, 4).Text = " (E) "
            pnlSolveProblemPanel(x).Controls.Add(MultChoiceRadioButton(x, 4))

            PictureBoxAnswers(x, 4) = New PictureBox
            PictureBoxAnswers(x, 4).Location = New System.Drawing.Point(250, h)
            PictureBoxAnswers(x, 4).AutoSize = True
            pnlSolveProblemPanel(x).Controls.Add(PictureBoxAnswers(x, 4))
            PictureBoxAnswers(x, 4).Image = Drawing.Image.FromStream(myStreamPictureE)

            ' The counters reset so the next panel is laid out from its own top.
            h = 0
            FreePixels = 0
            AnswerSeparation = 0

            pnlTestPanel.Controls.Add(pnlSolveProblemPanel(x))
            PanelLocation(x) = pnlSolveProblemPanel(x).Location.Y

            ' Review panels are shown white with blue headers, without the answered colouring used
            ' during a test.
            pnlSolveProblemPanel(x).BackColor = Color.White
            ProblemLabel(x).BackColor = Color.White
            ProblemLabel(x).ForeColor = Color.Blue

            frmStatusMessage.prbStatus.Value = x

        Next x

        frmStatusMessage.Close()

        ' Start is unavailable while reviewing; View Answers and Report act on the loaded session.
        btnStartTest.Enabled = False
        btnViewAnswers.Enabled = True
        btnReport.Enabled = True

        ' Clears the failed-only request so the next All Problems click loads the whole session.
        If RetrieveFailedProblems = True Then RetrieveFailedProblems = False

        pnlTestPanel.Focus() 'Put focus on Panel for mouse_scroll events

    End Sub

    ''' <summary>
    ''' Requests failed problems only and reuses the All Problems loader. That loader clears the
    ''' flag again when it finishes, finds none, or hits a database error.
    ''' </summary>
    Private Sub btnFailProblems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFailProblems.Click

        If SuccessLogin = False Then
            Exit Sub
        End If

        RetrieveFailedProblems = True

        btnAllProblems_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Toggles green shading of the correct options on the review panels; the button text records
    ''' the current state.
    ''' </summary>
    Private Sub btnViewAnswers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewAnswers.Click

        If SuccessLogin = False Then
            Exit Sub
        End If

        If ModGlobal.AllProblems_FailedProblemsClicked = True Then 'if Download All Problems or Failed Problems button has been clicked


            ' Removing answers sets each option back to white.
            If btnViewAnswers.Text = "Remove Answers" Then
                'reverses problem answers

                For x As Integer = 1 To ModGlobal.NumberOfProblems
                    For y As Integer = 0 To 4
                        MultChoiceRadioButton(x, y).BackColor = Color.White
                    Next
                Next
                btnViewAnswers.Text = "View Answers"
            Else

                For x As Integer = 1 To ModGlobal.NumberOfProblems

                    For y As Integer = 0 To 4

                        ' Same letter match as grading: the third character of " (B) " is B.
                        If Mid(MultChoiceRadioButton(x, y).Text, 3, 1) = Correct_Answer(x) Then

                            MultChoiceRadioButton(x, y).BackColor = Color.LightGreen

                        End If

                    Next
                Next
                btnViewAnswers.Text = "Remove Answers"
            End If
        End If
    End Sub

    ''' <summary>
    ''' The time report opens only in review mode.
    ''' </summary>
    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click

        If SuccessLogin = False Then
            Exit Sub
        End If

        If ModGlobal.AllProblems_FailedProblemsClicked = True Then

            frmTimeSpent.Show()

            frmTimeSpent.TopMost = True

        End If

    End Sub

    ''' <summary>
    ''' Does nothing for a signed-in student. Otherwise it shows the login dialog modally and
    ''' disposes it on OK, as at start-up.
    ''' </summary>
    Private Sub LoginStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoginStripMenuItem.Click

        If SuccessLogin = True Then Exit Sub

        If frmStudentLogin.ShowDialog(Me) = DialogResult.OK Then
            frmStudentLogin.Dispose()
        End If

        frmStudentLogin.TopMost = True

    End Sub

    ''' <summary>
    ''' Shows the logout form modally, with this form as owner.
    ''' </summary>
    Private Sub LogoutStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogoutStripMenuItem.Click

        If frmLogout.ShowDialog(Me) = DialogResult.OK Then
            frmLogout.Show()
        End If

        frmLogout.TopMost = True

    End Sub

    ''' <summary>
    ''' The two randomize items act as a switch: the disabled item is the current mode.
    ''' btnPrepareTest_Click reads RandomizeByProblemToolStripMenuItem.Enabled to choose the draw.
    ''' </summary>
    Private Sub RandomizeByProblemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomizeByProblemToolStripMenuItem.Click

        RandomizeByTopicToolStripMenuItem.Enabled = True
        RandomizeByProblemToolStripMenuItem.Enabled = False

    End Sub

    Private Sub RandomizeByTopicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomizeByTopicToolStripMenuItem.Click

        RandomizeByTopicToolStripMenuItem.Enabled = False
        RandomizeByProblemToolStripMenuItem.Enabled = True

    End Sub

End Class

Imports MySql.Data.MySqlClient

''' <summary>
''' Logs a student in against the Students table and, only when the name and password match, fills
''' the shared state and the main window. Three reads run over one connection: the student row,
''' every topic ordered by ID, and that student's sessions newest first. A MySqlException in any of
''' them ends the click before SuccessLogin, ModGlobal or any main-window control is touched. After
''' the reads it stores the student, builds Topic() by Topic_ID, fills the topic and session lists,
''' turns on the test controls and sets DialogResult to OK. Cancel only closes the form.
''' </summary>
Public Class frmStudentLogin

    ''' <summary>
    ''' Checks the name and password against Students. Everything is read before any state
    ''' changes, so a refused login or a database error leaves the main window as it was.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim conn As MySqlConnection
        Dim da As MySqlDataAdapter
        Dim dsStudent As DataSet = New DataSet
        Dim dsTopics As DataSet = New DataSet
        Dim dsSessions As DataSet = New DataSet

        ' The name is trimmed, so a name of only spaces counts as empty; the password is checked
        ' as typed, untrimmed.
        If txtStudentName.Text.Trim = "" Or txtPassword.Text = "" Then
            MessageBox.Show("Please enter your name and password.", "Login")
            Exit Sub
        End If

        Try
            conn = New MySqlConnection(frmSAT_Assistant.SQL_CONNECTION_STRING)
            conn.Open()

            ' Parameters carry the typed values, so quotes in a name or password cannot change the
            ' query; the name is matched trimmed and the password exactly.
            da = New MySqlDataAdapter("SELECT Student_ID, Student_Name FROM Students WHERE Student_Name = @StudentName AND Student_Password = @Password", conn)
            da.SelectCommand.Parameters.AddWithValue("@StudentName", txtStudentName.Text.Trim)
            da.SelectCommand.Parameters.AddWithValue("@Password", txtPassword.Text)
            da.Fill(dsStudent)

            ' No matching row: the connection is closed and nothing in ModGlobal or the main
            ' window has been changed yet, so the dialog stays open for another try.
            If dsStudent.Tables(0).Rows.Count = 0 Then
                conn.Close()
                MessageBox.Show("The name or the password is wrong.", "Login")
                Exit Sub
            End If

            ' Ordering by Topic_ID puts the highest ID in the last row, which sets the size of
            ' Topic() below.
            da = New MySqlDataAdapter("SELECT Topic_ID, Topic_Name FROM Topics ORDER BY Topic_ID", conn)
            da.Fill(dsTopics)

            ' Newest first, so item 0 of the session list, selected below, is the latest session.
            da = New MySqlDataAdapter("SELECT Session_DateTime FROM Sessions WHERE Student_ID = @StudentID ORDER BY Session_DateTime DESC", conn)
            ' Item(0) of the first matching row is its Student_ID.
            da.SelectCommand.Parameters.AddWithValue("@StudentID", dsStudent.Tables(0).Rows(0).Item(0))
            da.Fill(dsSessions)

            conn.Close()
            conn.Dispose()

        Catch sqle As MySqlException
            ' Only MySqlException is caught here; after this message the login state and main
            ' window are as they were before the click.
            MsgBox("Error Accessing the Database")
            Exit Sub
        End Try

        ' Reached only after all three reads succeeded, so a login either fills everything below
        ' or nothing.
        SuccessLogin = True
        ModGlobal.ActiveStudentID = CInt(dsStudent.Tables(0).Rows(0).Item(0))
        ModGlobal.ActiveStudentName = dsStudent.Tables(0).Rows(0).Item(1).ToString

        ' Topic() is indexed by Topic_ID, so numTopics is the highest ID.
        Dim topicRows As DataRowCollection = dsTopics.Tables(0).Rows
        ModGlobal.numTopics = 0
        ' Example: topic IDs 1 to 4 give numTopics 4 and ReDim Topic(4), indices 0 to 4, with
        ' index 0 unused and gaps in the IDs left as Nothing; with no topics numTopics stays 0.
        If topicRows.Count > 0 Then ModGlobal.numTopics = CInt(topicRows(topicRows.Count - 1).Item(0))
        ReDim ModGlobal.Topic(ModGlobal.numTopics)

        frmSAT_Assistant.cmbSelectTopic.Items.Clear()
        ' The fixed first entry shifts the topics by one in the combo, so a combo index matches a
        ' Topic_ID only when the IDs run 1, 2, 3 without gaps.
        frmSAT_Assistant.cmbSelectTopic.Items.Add("Regular Math Test")
        For Each row As DataRow In topicRows
            ModGlobal.Topic(CInt(row.Item(0))) = row.Item(1).ToString
            frmSAT_Assistant.cmbSelectTopic.Items.Add(row.Item(1).ToString)
        Next row
        frmSAT_Assistant.cmbSelectTopic.SelectedIndex = 0

        ' Newest first, as CorrectAnswers lists them.
        frmSAT_Assistant.cmbTestSessions.Items.Clear()
        For Each row As DataRow In dsSessions.Tables(0).Rows
            ' Each session is listed as the string form of its Session_DateTime, with trailing
            ' spaces removed.
            frmSAT_Assistant.cmbTestSessions.Items.Add(row.Item(0).ToString.TrimEnd)
        Next row
        ' The review buttons are turned on only when the student has at least one saved session;
        ' otherwise they keep their current state.
        If frmSAT_Assistant.cmbTestSessions.Items.Count > 0 Then
            frmSAT_Assistant.cmbTestSessions.SelectedIndex = 0
            frmSAT_Assistant.btnAllProblems.Enabled = True
            frmSAT_Assistant.btnFailProblems.Enabled = True
        End If

        frmSAT_Assistant.lblWelcome.Text = "Welcome " & ModGlobal.ActiveStudentName
        frmSAT_Assistant.lblWelcome.Visible = True

        ' Start Test, View Answers and Report stay off until a test is prepared or reviewed. The
        ' disabled Randomize item is the mode in use.
        frmSAT_Assistant.LoginStripMenuItem.Enabled = False
        frmSAT_Assistant.LogoutStripMenuItem.Enabled = True
        frmSAT_Assistant.RandomizeByProblemToolStripMenuItem.Enabled = True
        frmSAT_Assistant.RandomizeByTopicToolStripMenuItem.Enabled = False
        frmSAT_Assistant.cmbTestType.Enabled = True
        frmSAT_Assistant.cmbSelectTopic.Enabled = True
        frmSAT_Assistant.nudBasic.Enabled = True
        frmSAT_Assistant.nudHard.Enabled = True
        frmSAT_Assistant.nudMedium.Enabled = True
        frmSAT_Assistant.nudQuestionNumber.Enabled = True
        frmSAT_Assistant.nudTestTime.Enabled = True
        frmSAT_Assistant.cbxBeeper.Enabled = True
        frmSAT_Assistant.cbxRepeatSolvedProblem.Enabled = True
        frmSAT_Assistant.btnPrepareTest.Enabled = True
        frmSAT_Assistant.cmbTestSessions.Enabled = True

        ' Setting DialogResult closes the form when it is shown as a dialog, so the caller sees OK
        ' only after a full login.
        Me.DialogResult = DialogResult.OK

    End Sub

    ''' <summary>
    ''' Closes without logging in; the main window stays locked and File > Login opens this again.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing without setting DialogResult leaves SuccessLogin and every main-window control
        ' as they were.
        Me.Close()
    End Sub

End Class

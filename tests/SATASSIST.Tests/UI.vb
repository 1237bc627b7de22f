Imports System.Threading
Imports MySql.Data.MySqlClient
Imports SATASSIST

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test's steps on a thread of its own, as the program's UI thread, so that each test gets
''' new default form instances. Modal dialogs are answered by timers that the test sets up first;
''' every message box is closed and its text kept in Messages.
''' </summary>
Module UI

    Public Messages As New List(Of String)

    Public ReadOnly Property Main As frmSAT_Assistant
        Get
            Return Global.SATASSIST.My.MyProject.Forms.frmSAT_Assistant
        End Get
    End Property

    Public ReadOnly Property Report As frmTimeSpent
        Get
            Return Global.SATASSIST.My.MyProject.Forms.frmTimeSpent
        End Get
    End Property

    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Exec("DELETE FROM Session_Problems")
        Exec("DELETE FROM Sessions")
        Messages.Clear()
        SuccessLogin = False
        frmSAT_Assistant.DontChangeBMH_Number = False
        Dim t As New Thread(Sub()
                                Try
                                    WhenShown(Function(f) f.GetType().Name = "MessageBoxForm",
                                              Sub(f)
                                                  Messages.Add(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f).ToString)
                                                  f.Close()
                                              End Sub, True)
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    f.Dispose()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ' A step that never returns, such as a loop of error boxes, fails the test instead of hanging the run.
        If Not t.Join(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("The test's steps did not finish.")
        If failure IsNot Nothing Then Throw New Exception(failure.ToString)
    End Sub

    ''' <summary>
    ''' Once a visible open form satisfies the condition, runs the answer on it, one time only
    ''' unless repeat is set.
    ''' </summary>
    Public Sub WhenShown(ByVal condition As Func(Of Form, Boolean), ByVal answer As Action(Of Form), Optional ByVal repeat As Boolean = False)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.Visible AndAlso condition(f) Then
                                           If Not repeat Then timer.Stop()
                                           answer(f)
                                           Exit Sub
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Runs the step once, the given milliseconds from now, while a loop or dialog pumps messages.
    ''' </summary>
    Public Sub Later(ByVal milliseconds As Integer, ByVal stepToRun As Action)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = milliseconds}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   stepToRun()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' The time report's rows, each as its fields joined by "|", the problem number first.
    ''' </summary>
    Public Function ReportRows() As List(Of String)
        Return DirectCast(Report.dgvTimeSpent.DataSource, List(Of BusinessObjects)).Select(
            Function(r) String.Join("|", r.ProblemNumber, r.TimeSpent, r.ProblemLevel, r.ProblemTopic, r.StatusAnswer, r.StudentName, r.TestDate, r.NumberSolvedProblems, r.NumberProblems, r.ResultPercent)).ToList()
    End Function

    Public Sub AnswerLogin(ByVal name As String, ByVal password As String)
        WhenShown(Function(f) TypeOf f Is frmStudentLogin,
                  Sub(f)
                      Dim login = DirectCast(f, frmStudentLogin)
                      login.txtStudentName.Text = name
                      login.txtPassword.Text = password
                      login.btnOK.PerformClick()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Starts the main window as the program does and logs alice in at its login dialog.
    ''' </summary>
    Public Sub StartLoggedIn()
        AnswerLogin("alice", "alice123")
        Main.Show()
        Assert.True(SuccessLogin)
    End Sub

    ''' <summary>
    ''' Sets the number of problems (six unless given), which the form splits by level, and prepares
    ''' a test on the given topic or test.
    ''' </summary>
    Public Sub Prepare(ByVal topic As String, Optional ByVal total As Integer = 6)
        Main.nudQuestionNumber.Value = total
        Main.cmbSelectTopic.SelectedItem = topic
        Main.btnPrepareTest.PerformClick()
    End Sub

    ''' <summary>
    ''' Moves the focus out of the box, as a user does after changing it.
    ''' </summary>
    Public Sub Leave(ByVal box As Control)
        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
    End Sub

    Public Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(frmSAT_Assistant.SQL_CONNECTION_STRING)
            conn.Open()
            Call New MySqlCommand(sql, conn).ExecuteNonQuery()
        End Using
    End Sub

    Public Function Rows(ByVal sql As String) As List(Of String)
        Dim result As New List(Of String)
        Using conn As New MySqlConnection(frmSAT_Assistant.SQL_CONNECTION_STRING)
            conn.Open()
            Using reader = New MySqlCommand(sql, conn).ExecuteReader()
                While reader.Read()
                    Dim fields(reader.FieldCount - 1) As Object
                    reader.GetValues(fields)
                    result.Add(String.Join(" ", fields))
                End While
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Index of option A to E for the letter.
    ''' </summary>
    Public Function OptionOf(ByVal letter As String) As Integer
        Return Asc(letter) - Asc("A")
    End Function

End Module

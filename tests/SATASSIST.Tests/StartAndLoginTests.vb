Imports SATASSIST

''' <summary>
''' Checks start-up, login, logout and exit on the main window. Showing the window opens the login
''' dialog; while it is open a WhenShown callback reads the window's state and answers the dialog.
''' Cancel keeps the window locked; a good login fills the lists and turns on the controls; logout
''' with OK locks the window and empties the lists again; Exit closes every form.
''' </summary>
Public Class StartAndLoginTests

    <Fact>
    Public Sub StartOpensLockedWindowWithLoginAndCancelKeepsItLocked()
        UI.Run(Sub()
                   Dim seen As String = Nothing
                   WhenShown(Function(f) TypeOf f Is frmStudentLogin,
                             Sub(f)
                                 ' Read while the login dialog is open: default split 8, 6, 6 of a
                                 ' total of 20, Prepare, the total box and All Problems off, and
                                 ' test types SAT and SHSAT.
                                 seen = String.Join(",", Main.nudBasic.Value, Main.nudMedium.Value, Main.nudHard.Value, Main.nudQuestionNumber.Value, Main.btnPrepareTest.Enabled,
                                                    Main.nudQuestionNumber.Enabled, Main.btnAllProblems.Enabled, String.Join("/", Main.cmbTestType.Items.Cast(Of String)))
                                 ' Cancel closes the dialog without a login.
                                 DirectCast(f, frmStudentLogin).btnCancel.PerformClick()
                             End Sub)
                   Main.Show()
                   Assert.Equal("8,6,6,20,False,False,False,SAT/SHSAT", seen)
                   ' After Cancel no login happened and the by-problem menu item is still off.
                   Assert.False(SuccessLogin)
                   Assert.False(Main.btnPrepareTest.Enabled)
                   Assert.False(Main.RandomizeByProblemToolStripMenuItem.Enabled)

                   ' File > Login opens it again.
                   AnswerLogin("alice", "alice123")
                   ' AnswerLogin gives the name and password for the next login dialog, which File
                   ' > Login opens.
                   Main.LoginStripMenuItem.PerformClick()
                   Assert.True(Main.btnPrepareTest.Enabled)
                   ' No login dialog stays visible after a good login.
                   Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is frmStudentLogin AndAlso f.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub LoginFillsTopicsSessionsAndTurnsControlsOn()
        UI.Run(Sub()
                   ' Two sessions belong to student 1 and one to student 2; only the first two are
                   ' listed.
                   Exec("INSERT INTO Sessions VALUES (1, 1, '2026-12-01 10:00:00'), (2, 1, '2026-12-03 10:00:00'), (3, 2, '2026-12-04 10:00:00')")
                   StartLoggedIn()
                   Assert.Equal("Welcome alice", Main.lblWelcome.Text)
                   Assert.True(Main.lblWelcome.Visible)
                   ' The fixed regular-test entry comes first, then the topics in Topic_ID order.
                   Assert.Equal({"Regular Math Test", "Algebra", "Geometry", "Arithmetic", "Data Analysis"}, Main.cmbSelectTopic.Items.Cast(Of String))
                   Assert.Equal("Regular Math Test", Main.cmbSelectTopic.Text)
                   ' The newest session is listed first and selected.
                   Assert.Equal(New Date(2026, 12, 3, 10, 0, 0), CDate(Main.cmbTestSessions.Text))
                   Assert.Equal(New Date(2026, 12, 1, 10, 0, 0), CDate(Main.cmbTestSessions.Items(1)))
                   Assert.Equal(2, Main.cmbTestSessions.Items.Count)
                   ' Topic() is indexed by Topic_ID, and ID 2 is Geometry.
                   Assert.Equal("Geometry", ModGlobal.Topic(2))
                   Assert.Equal(1, ModGlobal.ActiveStudentID)
                   Assert.True(Main.btnPrepareTest.Enabled And Main.nudBasic.Enabled And Main.btnAllProblems.Enabled And Main.btnFailProblems.Enabled And Main.LogoutStripMenuItem.Enabled)
                   ' Start, View Answers and Report stay off until a test is prepared or a session
                   ' reviewed.
                   Assert.False(Main.btnStartTest.Enabled Or Main.btnViewAnswers.Enabled Or Main.btnReport.Enabled Or Main.LoginStripMenuItem.Enabled)
                   Assert.False(Main.RandomizeByTopicToolStripMenuItem.Enabled)
                   Assert.True(Main.RandomizeByProblemToolStripMenuItem.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub LoginRefusesEmptyAndWrongInput()
        UI.Run(Sub()
                   WhenShown(Function(f) TypeOf f Is frmStudentLogin,
                             Sub(f)
                                 Dim login = DirectCast(f, frmStudentLogin)
                                 ' The first click with empty fields gives the first message; the
                                 ' wrong password then gives the second, and the dialog stays
                                 ' open.
                                 login.btnOK.PerformClick()
                                 login.txtStudentName.Text = "alice"
                                 login.txtPassword.Text = "bob123"
                                 login.btnOK.PerformClick()
                                 Assert.True(login.Visible)
                                 login.btnCancel.PerformClick()
                             End Sub)
                   Main.Show()
                   Assert.Equal({"Please enter your name and password.", "The name or the password is wrong."}, Messages)
                   ' After Cancel nothing was filled in, not even the topic list.
                   Assert.False(SuccessLogin)
                   Assert.False(Main.lblWelcome.Visible)
                   Assert.Equal(0, Main.cmbSelectTopic.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub LogoutCancelKeepsAndOkLocksAndClears()
        UI.Run(Sub()
                   Exec("INSERT INTO Sessions VALUES (1, 1, '2026-12-01 10:00:00')")
                   StartLoggedIn()
                   ' Cancelling the logout dialog keeps the login and every control as they were.
                   WhenShown(Function(f) TypeOf f Is frmLogout, Sub(f) DirectCast(f, frmLogout).btnCancel.PerformClick())
                   Main.LogoutStripMenuItem.PerformClick()
                   Assert.True(SuccessLogin)
                   Assert.True(Main.btnPrepareTest.Enabled)

                   ' OK on the logout dialog logs out, disables the test controls, empties both
                   ' lists and turns Login back on.
                   WhenShown(Function(f) TypeOf f Is frmLogout, Sub(f) DirectCast(f, frmLogout).btnOK.PerformClick())
                   Main.LogoutStripMenuItem.PerformClick()
                   Assert.False(SuccessLogin)
                   Assert.False(Main.btnPrepareTest.Enabled Or Main.btnAllProblems.Enabled Or Main.cmbTestSessions.Enabled Or Main.LogoutStripMenuItem.Enabled)
                   Assert.True(Main.LoginStripMenuItem.Enabled)
                   Assert.Equal(0, Main.cmbTestSessions.Items.Count + Main.cmbSelectTopic.Items.Count)
                   Assert.False(Main.lblWelcome.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        UI.Run(Sub()
                   StartLoggedIn()
                   Main.ExitToolStripMenuItem.PerformClick()
                   ' Exit leaves no form open.
                   Assert.Equal(0, Application.OpenForms.Count)
               End Sub)
    End Sub

End Class

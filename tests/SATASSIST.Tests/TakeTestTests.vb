Imports SATASSIST

''' <summary>
''' Checks taking a test: the first Start click runs the test, while actions scheduled with Later
''' pick answers, scroll to another problem and click Start again to stop. Stopping or running out
''' of time grades the options, saves only answered problems with their seconds into a new session,
''' selects that session and opens the report. Time is charged to the problem whose panel is active,
''' and scrolling changes which panel is active.
''' </summary>
Public Class TakeTestTests

    ''' <summary>
    ''' Checks option OptionOf(letter) of the given problem, as a student's click would.
    ''' </summary>
    Private Shared Sub Pick(ByVal problem As Integer, ByVal letter As String)
        frmSAT_Assistant.MultChoiceRadioButton(problem, OptionOf(letter)).Checked = True
    End Sub

    Private Shared Function Wrong(ByVal problem As Integer) As String
        ' Gives the letter after the correct one, wrapping from E to A: correct C is index 2, (2 +
        ' 1) Mod 5 = 3, so D.
        Return Chr(Asc("A") + (OptionOf(frmSAT_Assistant.Correct_Answer(problem)) + 1) Mod 5)
    End Function

    ''' <summary>
    ''' Scrolls the test panel so that the problem's panel sits near the top of the view.
    ''' </summary>
    Private Shared Sub ScrollTo(ByVal problem As Integer)
        ' Subtracting 40 pixels leaves the panel's top just below the top of the view.
        Main.pnlTestPanel.AutoScrollPosition = New Point(0, frmSAT_Assistant.PanelLocation(problem) - 40)
    End Sub

    ''' <summary>
    ''' Problem 1 answered right for about 2 seconds, problem 2 wrong for about 2, the rest skipped,
    ''' then Stop: both answered problems are saved with their times, the skipped ones are not.
    ''' </summary>
    <Fact>
    Public Sub StopGradesSavesAnsweredProblemsAndOpensReport()
        UI.Run(Sub()
                   StartLoggedIn()
                   Prepare("Algebra")
                   Dim first = frmSAT_Assistant.Array_Problem_ID(1)
                   Dim second = frmSAT_Assistant.Array_Problem_ID(2)
                   Dim wrongLetter = Wrong(2)
                   ' Problem 1 stays active from Start until the scroll at 2 s, about 2 seconds.
                   Later(300, Sub() Pick(1, frmSAT_Assistant.Correct_Answer(1)))
                   ' Scrolling makes problem 2 active; it then runs until the stop at 4 s, about 2
                   ' seconds.
                   Later(2000, Sub() ScrollTo(2))
                   Later(2500, Sub() Pick(2, wrongLetter))
                   Later(4000, Sub() Main.btnStartTest.PerformClick())
                   ' The assertions below run after the scheduled second click has stopped the
                   ' test.
                   Main.btnStartTest.PerformClick()

                   ' A single new session, for student 1.
                   Assert.Equal({"1 1"}, Rows("SELECT Session_ID, Student_ID FROM Sessions"))
                   ' Ordering by status descending puts Pass before Fail; each problem has 2
                   ' seconds.
                   Assert.Equal({first & " 2 Pass", second & " 2 Fail"}, Rows("SELECT Problem_ID, Time_Spent, Problem_Status FROM Session_Problems ORDER BY Problem_Status DESC"))
                   ' Grading marks the correct option green and the wrong pick red.
                   Assert.Equal(Color.LightGreen, frmSAT_Assistant.MultChoiceRadioButton(2, OptionOf(frmSAT_Assistant.Correct_Answer(2))).BackColor)
                   Assert.Equal(Color.Red, frmSAT_Assistant.MultChoiceRadioButton(2, OptionOf(wrongLetter)).BackColor)
                   ' The new session is selected in the session list.
                   Assert.Equal(CDate(Rows("SELECT Session_DateTime FROM Sessions")(0)), CDate(Main.cmbTestSessions.Text))
                   Assert.True(Main.btnAllProblems.Enabled)
                   Assert.False(Main.btnStartTest.Enabled)
                   Assert.Equal("Start", Main.btnStartTest.Text)

                   Assert.True(Report.Visible)
                   Dim reported = ReportRows()
                   Dim day = CDate(Main.cmbTestSessions.Text).ToString("d")
                   Assert.Equal(6, reported.Count)
                   ' Fields: number, seconds, level, topic, status, student name, day, passes,
                   ' total, percentage; one pass of six gives 100 / 6.
                   Assert.Equal("1|2|Basic|Algebra|Pass|alice|" & day & "|1|6|" & CStr(100 / 6), reported(0))
                   Assert.Equal("2|2|Basic|Algebra|Fail|alice|" & day & "|1|6|" & CStr(100 / 6), reported(1))
                   ' A skipped problem is reported with 0 seconds and an empty status.
                   Assert.StartsWith("3|0|Medium|Algebra||alice|", reported(2))
               End Sub)
    End Sub

    <Fact>
    Public Sub StopWithNothingAnsweredSavesNothing()
        UI.Run(Sub()
                   StartLoggedIn()
                   Prepare("Algebra")
                   Later(500, Sub() Main.btnStartTest.PerformClick())
                   Main.btnStartTest.PerformClick()
                   ' With nothing answered no session is saved, no report opens, the options are
                   ' disabled and Prepare is available again.
                   Assert.Empty(Rows("SELECT * FROM Sessions"))
                   Assert.False(Report.Visible)
                   Assert.False(frmSAT_Assistant.MultChoiceRadioButton(1, 0).Enabled)
                   Assert.True(Main.btnPrepareTest.Enabled)
               End Sub)
    End Sub

    ''' <summary>
    ''' A save that the database refuses is reported once, and the report still opens.
    ''' </summary>
    <Fact>
    Public Sub SaveErrorIsShownOnce()
        Try
            UI.Run(Sub()
                       StartLoggedIn()
                       Prepare("Algebra")
                       ' With Session_Problems renamed the save fails; the message appears once
                       ' and the report still opens.
                       Exec("RENAME TABLE Session_Problems TO Session_Problems_Off")
                       Later(300, Sub() Pick(1, frmSAT_Assistant.Correct_Answer(1)))
                       Later(1000, Sub() Main.btnStartTest.PerformClick())
                       Main.btnStartTest.PerformClick()
                       Assert.Equal({"Unable to connect to server"}, Messages)
                       Assert.True(Report.Visible)
                   End Sub)
        Finally
            Exec("RENAME TABLE IF EXISTS Session_Problems_Off TO Session_Problems")
        End Try
    End Sub

    ''' <summary>
    ''' A one-minute test with the beeper on: the Basic problem passes its first two beep stages, and
    ''' when the time is up the answered problem is graded and saved.
    ''' </summary>
    <Fact>
    Public Sub TimeUpGradesTheTest()
        UI.Run(Sub()
                   StartLoggedIn()
                   ' A one-minute test with the beeper on.
                   Main.nudTestTime.Value = 1
                   Main.cbxBeeper.Checked = True
                   Prepare("Algebra")
                   Later(300, Sub() Pick(1, frmSAT_Assistant.Correct_Answer(1)))
                   Main.btnStartTest.PerformClick()
                   Assert.Equal({"TIME'S UP! END OF THE TEST!"}, Messages)
                   ' Problem 1 reached the first two beep stages; problem 2 never became active,
                   ' so it reached none.
                   Assert.True(frmSAT_Assistant.Problem_Beep_level(1, 0) And frmSAT_Assistant.Problem_Beep_level(1, 1))
                   Assert.False(frmSAT_Assistant.Problem_Beep_level(2, 0))
                   Dim saved = Rows("SELECT Time_Spent, Problem_Status FROM Session_Problems")
                   Assert.Single(saved)
                   ' Problem 1 stayed active for the whole minute, so its time is about 60
                   ' seconds.
                   Assert.InRange(CInt(saved(0).Split(" "c)(0)), 59, 62)
                   Assert.EndsWith("Pass", saved(0))
               End Sub)
    End Sub

    ''' <summary>
    ''' A second test in the same login, after a review of the first, saves only its own times.
    ''' </summary>
    <Fact>
    Public Sub SecondTestAfterReviewSavesItsOwnTimes()
        UI.Run(Sub()
                   ' The earlier session gives problem 1 a time of 300 seconds, which the review
                   ' loads into ProblemTime(1).
                   Exec("INSERT INTO Sessions VALUES (1, 1, '2026-12-01 10:00:00')")
                   Exec("INSERT INTO Session_Problems VALUES (1, 1, 300, 'Pass'), (1, 5, 400, 'Fail')")
                   StartLoggedIn()
                   Main.btnAllProblems.PerformClick()
                   Assert.Equal(300.0, ModGlobal.ProblemTime(1))
                   Prepare("Geometry")
                   Later(300, Sub() Pick(1, frmSAT_Assistant.Correct_Answer(1)))
                   Later(1500, Sub() Main.btnStartTest.PerformClick())
                   Main.btnStartTest.PerformClick()
                   ' The new session 2 saves about one second, not the 300 left over from the
                   ' review.
                   Assert.Equal({"1 Pass"}, Rows("SELECT Time_Spent, Problem_Status FROM Session_Problems WHERE Session_ID = 2"))
                   ' The second problem, skipped, is reported with 0 seconds and an empty status.
                   Assert.StartsWith("2|0|Basic|Geometry||alice|", ReportRows()(1))
               End Sub)
    End Sub

End Class

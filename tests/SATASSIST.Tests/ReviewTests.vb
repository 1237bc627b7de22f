Imports SATASSIST

''' <summary>
''' Checks the review of a saved session: All Problems and Failed Problems rebuild the session's
''' panels, read-only, from Session_Problems, View Answers switches the highlighting of correct
''' options on and off, and Report lists the reviewed problems. SeedSessions writes two sessions for
''' student 1 before login, so login lists them newest first and selects session 1. The per-problem
''' ModGlobal arrays filled by a review are what Reviewed and the report read.
''' </summary>
Public Class ReviewTests

    ''' <summary>
    ''' Alice's session 1 (newest): problems 5 (Algebra, Medium, A) passed in 40 s, 6 (Geometry,
    ''' Medium, B) failed in 50 s, 9 (Algebra, Hard, E) passed in 60 s. Session 2 (older): all
    ''' passed.
    ''' </summary>
    Private Shared Sub SeedSessions()
        ' Session 1 has the later time, so it is listed first and is the one reviewed by default.
        Exec("INSERT INTO Sessions VALUES (1, 1, '2026-12-02 10:00:00'), (2, 1, '2026-12-01 10:00:00')")
        Exec("INSERT INTO Session_Problems VALUES (1, 5, 40, 'Pass'), (1, 6, 50, 'Fail'), (1, 9, 60, 'Pass'), (2, 1, 30, 'Pass')")
    End Sub

    ''' <summary>
    ''' Each entry reads "problem seconds status", sorted, because the review does not fix the order
    ''' of the problems.
    ''' </summary>
    Private Shared Function Reviewed() As List(Of String)
        Return Enumerable.Range(1, ModGlobal.NumberOfProblems).Select(
            Function(i) String.Join(" ", frmSAT_Assistant.Array_Problem_ID(i), ModGlobal.ProblemTime(i), ModGlobal.AnswerStatus(i))).OrderBy(Function(s) s).ToList()
    End Function

    <Fact>
    Public Sub AllProblemsRebuildsSessionReadOnly()
        UI.Run(Sub()
                   SeedSessions()
                   StartLoggedIn()
                   ' A window height that is not one of the layout's listed heights.
                   Main.WindowState = FormWindowState.Normal
                   ' Panels stay 450 high at a window height outside the layout's table of
                   ' heights.
                   Main.Height = 700
                   Main.btnAllProblems.PerformClick()
                   Assert.Equal({"5 40 Pass", "6 50 Fail", "9 60 Pass"}, Reviewed())
                   Assert.Equal(3, Main.pnlTestPanel.Controls.Count)
                   For i As Integer = 1 To 3
                       Assert.Equal(450, frmSAT_Assistant.pnlSolveProblemPanel(i).Height)
                       Assert.Equal(400, frmSAT_Assistant.PictureBox(i).Image.Width)
                       Assert.NotNull(frmSAT_Assistant.PictureBoxAnswers(i, 0).Image)
                       ' The option buttons are disabled, so a reviewed session cannot be answered
                       ' again.
                       Assert.False(frmSAT_Assistant.MultChoiceRadioButton(i, 0).Enabled)
                   Next
                   ' Two of the three problems have status Pass.
                   Assert.Equal(2, ModGlobal.countSolvedProblems)
                   ' A review can be viewed and reported on but not started as a test.
                   Assert.False(Main.btnStartTest.Enabled)
                   Assert.True(Main.btnViewAnswers.Enabled And Main.btnReport.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub FailedProblemsShowsOnlyFailedOrWarns()
        UI.Run(Sub()
                   SeedSessions()
                   StartLoggedIn()
                   Main.btnFailProblems.PerformClick()
                   ' Only problem 6 has status Fail in session 1.
                   Assert.Equal({"6 50 Fail"}, Reviewed())
                   Assert.Equal(1, Main.pnlTestPanel.Controls.Count)

                   ' The flag is one-shot: All Problems afterwards loads every problem.
                   Main.btnAllProblems.PerformClick()
                   ' All problems of the session come back, so the failed-only choice was cleared
                   ' after use.
                   Assert.Equal(3, ModGlobal.NumberOfProblems)

                   ' Index 1 is the older session, in which every problem passed.
                   Main.cmbTestSessions.SelectedIndex = 1
                   Main.btnFailProblems.PerformClick()
                   Assert.Equal({"There are no failed problems for this Session."}, Messages)
                   Assert.Equal(0, Main.pnlTestPanel.Controls.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub DatabaseErrorIsShownOnceAndBuildsNothing()
        Try
            UI.Run(Sub()
                       SeedSessions()
                       StartLoggedIn()
                       ' With Session_Problems renamed the review query fails; one message
                       ' appears, no panel is built and Report stays off.
                       Exec("RENAME TABLE Session_Problems TO Session_Problems_Off")
                       Main.btnFailProblems.PerformClick()
                       Assert.Single(Messages)
                       Assert.Equal(0, Main.pnlTestPanel.Controls.Count)
                       Assert.False(Main.btnReport.Enabled)

                       ' The failed-only choice does not outlive the error.
                       Exec("RENAME TABLE Session_Problems_Off TO Session_Problems")
                       Main.btnAllProblems.PerformClick()
                       ' After the table returns, All Problems loads all three problems, so the
                       ' failed-only choice did not stay set after the error.
                       Assert.Equal(3, ModGlobal.NumberOfProblems)
                   End Sub)
        Finally
            ' Restores the table even when an assertion above fails.
            Exec("RENAME TABLE IF EXISTS Session_Problems_Off TO Session_Problems")
        End Try
    End Sub

    <Fact>
    Public Sub ViewAnswersMarksCorrectOptionsAndRemovesThem()
        UI.Run(Sub()
                   SeedSessions()
                   StartLoggedIn()
                   Main.btnAllProblems.PerformClick()
                   Main.btnViewAnswers.PerformClick()
                   Assert.Equal("Remove Answers", Main.btnViewAnswers.Text)
                   For i As Integer = 1 To 3
                       For j As Integer = 0 To 4
                           ' OptionOf turns an answer letter into an option index 0 to 4; only the
                           ' correct option is light green.
                           Dim correct = (j = OptionOf(frmSAT_Assistant.Correct_Answer(i)))
                           Assert.Equal(correct, frmSAT_Assistant.MultChoiceRadioButton(i, j).BackColor = Color.LightGreen)
                       Next
                   Next
                   Main.btnViewAnswers.PerformClick()
                   Assert.Equal("View Answers", Main.btnViewAnswers.Text)
                   ' The second click sets the correct option back to white and restores the
                   ' button's caption.
                   Assert.Equal(Color.White, frmSAT_Assistant.MultChoiceRadioButton(1, OptionOf(frmSAT_Assistant.Correct_Answer(1))).BackColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReportAfterReviewListsTheSession()
        UI.Run(Sub()
                   SeedSessions()
                   StartLoggedIn()
                   Main.btnAllProblems.PerformClick()
                   Main.btnReport.PerformClick()
                   Assert.True(Report.Visible)
                   ' The report shows the session's day in the short date format of the current
                   ' culture.
                   Dim day = New Date(2026, 12, 2).ToString("d")
                   ' Without the problem number, as the review's order of problems is not fixed.
                   Dim reported = ReportRows().Select(Function(row) row.Substring(row.IndexOf("|"c) + 1)).OrderBy(Function(s) s)
                   ' Two passes out of three problems as a percentage, about 66.67.
                   Dim percent = CStr(200 / 3)
                   ' Fields after the number: seconds, level, topic, status, student name, day,
                   ' passes, total problems, percentage.
                   Assert.Equal({"40|Medium|Algebra|Pass|alice|" & day & "|2|3|" & percent,
                                 "50|Medium|Geometry|Fail|alice|" & day & "|2|3|" & percent,
                                 "60|Hard|Algebra|Pass|alice|" & day & "|2|3|" & percent}, reported)
                   ' One grid row per reviewed problem.
                   Assert.Equal(3, Report.dgvTimeSpent.Rows.Count)
               End Sub)
    End Sub

End Class

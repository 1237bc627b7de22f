''' <summary>
''' Confirms logging out of the main assistant window; OK returns the application to its logged-out
''' state, while Cancel only closes the dialog and leaves the session as it was.
''' </summary>
Public Class frmLogout

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The login flag is cleared, then login is re-enabled while logout and the test, topic,
        ' timing, history and report controls on the main form are disabled until a new login.
        SuccessLogin = False

        frmSAT_Assistant.LoginStripMenuItem.Enabled = True
        frmSAT_Assistant.LogoutStripMenuItem.Enabled = False
        frmSAT_Assistant.RandomizeByProblemToolStripMenuItem.Enabled = False
        frmSAT_Assistant.RandomizeByTopicToolStripMenuItem.Enabled = False
        frmSAT_Assistant.cmbTestType.Enabled = False
        frmSAT_Assistant.cmbSelectTopic.Enabled = False
        frmSAT_Assistant.nudBasic.Enabled = False
        frmSAT_Assistant.nudHard.Enabled = False
        frmSAT_Assistant.nudMedium.Enabled = False
        frmSAT_Assistant.nudQuestionNumber.Enabled = False
        frmSAT_Assistant.nudTestTime.Enabled = False
        frmSAT_Assistant.cbxBeeper.Enabled = False
        frmSAT_Assistant.cbxRepeatSolvedProblem.Enabled = False
        frmSAT_Assistant.btnPrepareTest.Enabled = False
        frmSAT_Assistant.btnStartTest.Enabled = False
        frmSAT_Assistant.btnAllProblems.Enabled = False
        frmSAT_Assistant.btnFailProblems.Enabled = False
        frmSAT_Assistant.cmbTestSessions.Enabled = False
        frmSAT_Assistant.btnViewAnswers.Enabled = False
        frmSAT_Assistant.btnReport.Enabled = False

        ' Session windows are closed and the panel and combo boxes emptied so the next student
        ' sees none of the previous test or sessions.
        frmStatus.Close()
        frmStudentLogin.Close()
        frmTimeSpent.Close()

        frmSAT_Assistant.lblWelcome.Visible = False
        frmSAT_Assistant.pnlTestPanel.Controls.Clear()

        frmSAT_Assistant.cmbTestSessions.Items.Clear()
        frmSAT_Assistant.cmbSelectTopic.Items.Clear()
        Me.Close()


    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmLogout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Centres the dialog over the main form: with the main form at Top 100 and Height 600 and
        ' this dialog 200 high, Top becomes 100 + 300 - 100 = 300.
        Me.Top = frmSAT_Assistant.Top + frmSAT_Assistant.Height / 2 - Me.Height / 2
        Me.Left = frmSAT_Assistant.Left + frmSAT_Assistant.Width / 2 - Me.Width / 2
    End Sub
End Class

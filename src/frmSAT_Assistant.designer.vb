<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSAT_Assistant
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.LoginStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LogoutStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.RandomizeByTopicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RandomizeByProblemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.sdlgImageFile = New System.Windows.Forms.SaveFileDialog
        Me.pnlSelect = New System.Windows.Forms.Panel
        Me.cmbTestType = New System.Windows.Forms.ComboBox
        Me.lblTestType = New System.Windows.Forms.Label
        Me.lblRemaingTime = New System.Windows.Forms.Label
        Me.lblRemaining = New System.Windows.Forms.Label
        Me.lblMin2 = New System.Windows.Forms.Label
        Me.grpTestSessions = New System.Windows.Forms.GroupBox
        Me.btnReport = New System.Windows.Forms.Button
        Me.btnViewAnswers = New System.Windows.Forms.Button
        Me.btnFailProblems = New System.Windows.Forms.Button
        Me.btnAllProblems = New System.Windows.Forms.Button
        Me.cmbTestSessions = New System.Windows.Forms.ComboBox
        Me.cbxRepeatSolvedProblem = New System.Windows.Forms.CheckBox
        Me.nudHard = New System.Windows.Forms.NumericUpDown
        Me.lblHard = New System.Windows.Forms.Label
        Me.nudMedium = New System.Windows.Forms.NumericUpDown
        Me.lblMedium = New System.Windows.Forms.Label
        Me.nudBasic = New System.Windows.Forms.NumericUpDown
        Me.lblBasic = New System.Windows.Forms.Label
        Me.cbxBeeper = New System.Windows.Forms.CheckBox
        Me.lblWelcome = New System.Windows.Forms.Label
        Me.btnPrepareTest = New System.Windows.Forms.Button
        Me.btnStartTest = New System.Windows.Forms.Button
        Me.lblMin = New System.Windows.Forms.Label
        Me.nudTestTime = New System.Windows.Forms.NumericUpDown
        Me.lblTestTime = New System.Windows.Forms.Label
        Me.nudQuestionNumber = New System.Windows.Forms.NumericUpDown
        Me.lblQuestionNumber = New System.Windows.Forms.Label
        Me.lblChooseTopic = New System.Windows.Forms.Label
        Me.cmbSelectTopic = New System.Windows.Forms.ComboBox
        Me.pnlTestPanel = New System.Windows.Forms.Panel
        Me.MenuStrip.SuspendLayout()
        Me.pnlSelect.SuspendLayout()
        Me.grpTestSessions.SuspendLayout()
        CType(Me.nudHard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMedium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBasic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTestTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudQuestionNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.OptionsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1028, 24)
        Me.MenuStrip.TabIndex = 0
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoginStripMenuItem, Me.LogoutStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(35, 20)
        Me.FileMenu.Text = "&File"
        '
        'LoginStripMenuItem
        '
        Me.LoginStripMenuItem.Name = "LoginStripMenuItem"
        Me.LoginStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.LoginStripMenuItem.Text = "&Login"
        '
        'LogoutStripMenuItem
        '
        Me.LogoutStripMenuItem.AutoSize = False
        Me.LogoutStripMenuItem.Name = "LogoutStripMenuItem"
        Me.LogoutStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LogoutStripMenuItem.Text = "Lo&gout"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'OptionsMenu
        '
        Me.OptionsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RandomizeByTopicToolStripMenuItem, Me.RandomizeByProblemToolStripMenuItem})
        Me.OptionsMenu.Name = "OptionsMenu"
        Me.OptionsMenu.Size = New System.Drawing.Size(56, 20)
        Me.OptionsMenu.Text = "&Options"
        '
        'RandomizeByTopicToolStripMenuItem
        '
        Me.RandomizeByTopicToolStripMenuItem.Name = "RandomizeByTopicToolStripMenuItem"
        Me.RandomizeByTopicToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.RandomizeByTopicToolStripMenuItem.Text = "Randomize by &Topic"
        '
        'RandomizeByProblemToolStripMenuItem
        '
        Me.RandomizeByProblemToolStripMenuItem.Name = "RandomizeByProblemToolStripMenuItem"
        Me.RandomizeByProblemToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.RandomizeByProblemToolStripMenuItem.Text = "Randomize by &Problem"
        '
        'HelpMenu
        '
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(40, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'pnlSelect
        '
        Me.pnlSelect.BackColor = System.Drawing.SystemColors.Control
        Me.pnlSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSelect.Controls.Add(Me.cmbTestType)
        Me.pnlSelect.Controls.Add(Me.lblTestType)
        Me.pnlSelect.Controls.Add(Me.lblRemaingTime)
        Me.pnlSelect.Controls.Add(Me.lblRemaining)
        Me.pnlSelect.Controls.Add(Me.lblMin2)
        Me.pnlSelect.Controls.Add(Me.grpTestSessions)
        Me.pnlSelect.Controls.Add(Me.cbxRepeatSolvedProblem)
        Me.pnlSelect.Controls.Add(Me.nudHard)
        Me.pnlSelect.Controls.Add(Me.lblHard)
        Me.pnlSelect.Controls.Add(Me.nudMedium)
        Me.pnlSelect.Controls.Add(Me.lblMedium)
        Me.pnlSelect.Controls.Add(Me.nudBasic)
        Me.pnlSelect.Controls.Add(Me.lblBasic)
        Me.pnlSelect.Controls.Add(Me.cbxBeeper)
        Me.pnlSelect.Controls.Add(Me.lblWelcome)
        Me.pnlSelect.Controls.Add(Me.btnPrepareTest)
        Me.pnlSelect.Controls.Add(Me.btnStartTest)
        Me.pnlSelect.Controls.Add(Me.lblMin)
        Me.pnlSelect.Controls.Add(Me.nudTestTime)
        Me.pnlSelect.Controls.Add(Me.lblTestTime)
        Me.pnlSelect.Controls.Add(Me.nudQuestionNumber)
        Me.pnlSelect.Controls.Add(Me.lblQuestionNumber)
        Me.pnlSelect.Controls.Add(Me.lblChooseTopic)
        Me.pnlSelect.Controls.Add(Me.cmbSelectTopic)
        Me.pnlSelect.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlSelect.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlSelect.Location = New System.Drawing.Point(0, 24)
        Me.pnlSelect.Name = "pnlSelect"
        Me.pnlSelect.Size = New System.Drawing.Size(1028, 114)
        Me.pnlSelect.TabIndex = 1
        '
        'cmbTestType
        '
        Me.cmbTestType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTestType.FormattingEnabled = True
        Me.cmbTestType.Location = New System.Drawing.Point(104, 10)
        Me.cmbTestType.Name = "cmbTestType"
        Me.cmbTestType.Size = New System.Drawing.Size(73, 23)
        Me.cmbTestType.TabIndex = 38
        Me.cmbTestType.Text = "SAT"
        '
        'lblTestType
        '
        Me.lblTestType.AutoSize = True
        Me.lblTestType.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestType.Location = New System.Drawing.Point(3, 7)
        Me.lblTestType.Name = "lblTestType"
        Me.lblTestType.Size = New System.Drawing.Size(94, 24)
        Me.lblTestType.TabIndex = 37
        Me.lblTestType.Text = "Test Type"
        '
        'lblRemaingTime
        '
        Me.lblRemaingTime.AutoSize = True
        Me.lblRemaingTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemaingTime.Location = New System.Drawing.Point(926, 9)
        Me.lblRemaingTime.Name = "lblRemaingTime"
        Me.lblRemaingTime.Size = New System.Drawing.Size(27, 20)
        Me.lblRemaingTime.TabIndex = 35
        Me.lblRemaingTime.Text = "25"
        '
        'lblRemaining
        '
        Me.lblRemaining.AutoSize = True
        Me.lblRemaining.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemaining.Location = New System.Drawing.Point(842, 9)
        Me.lblRemaining.Name = "lblRemaining"
        Me.lblRemaining.Size = New System.Drawing.Size(78, 18)
        Me.lblRemaining.TabIndex = 34
        Me.lblRemaining.Text = "Remaining"
        '
        'lblMin2
        '
        Me.lblMin2.AutoSize = True
        Me.lblMin2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMin2.Location = New System.Drawing.Point(950, 10)
        Me.lblMin2.Name = "lblMin2"
        Me.lblMin2.Size = New System.Drawing.Size(32, 18)
        Me.lblMin2.TabIndex = 33
        Me.lblMin2.Text = "Min"
        '
        'grpTestSessions
        '
        Me.grpTestSessions.Controls.Add(Me.btnReport)
        Me.grpTestSessions.Controls.Add(Me.btnViewAnswers)
        Me.grpTestSessions.Controls.Add(Me.btnFailProblems)
        Me.grpTestSessions.Controls.Add(Me.btnAllProblems)
        Me.grpTestSessions.Controls.Add(Me.cmbTestSessions)
        Me.grpTestSessions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.grpTestSessions.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.grpTestSessions.Location = New System.Drawing.Point(636, 30)
        Me.grpTestSessions.Name = "grpTestSessions"
        Me.grpTestSessions.Size = New System.Drawing.Size(346, 77)
        Me.grpTestSessions.TabIndex = 31
        Me.grpTestSessions.TabStop = False
        Me.grpTestSessions.Text = "Test Sessions"
        '
        'btnReport
        '
        Me.btnReport.Location = New System.Drawing.Point(253, 49)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(68, 21)
        Me.btnReport.TabIndex = 4
        Me.btnReport.Text = "Report"
        Me.btnReport.UseVisualStyleBackColor = True
        '
        'btnViewAnswers
        '
        Me.btnViewAnswers.Location = New System.Drawing.Point(184, 21)
        Me.btnViewAnswers.Name = "btnViewAnswers"
        Me.btnViewAnswers.Size = New System.Drawing.Size(124, 23)
        Me.btnViewAnswers.TabIndex = 3
        Me.btnViewAnswers.Text = "View Answers"
        Me.btnViewAnswers.UseVisualStyleBackColor = True
        '
        'btnFailProblems
        '
        Me.btnFailProblems.Location = New System.Drawing.Point(113, 49)
        Me.btnFailProblems.Name = "btnFailProblems"
        Me.btnFailProblems.Size = New System.Drawing.Size(123, 21)
        Me.btnFailProblems.TabIndex = 2
        Me.btnFailProblems.Text = "Failed Problems"
        Me.btnFailProblems.UseVisualStyleBackColor = True
        '
        'btnAllProblems
        '
        Me.btnAllProblems.Location = New System.Drawing.Point(6, 49)
        Me.btnAllProblems.Name = "btnAllProblems"
        Me.btnAllProblems.Size = New System.Drawing.Size(96, 21)
        Me.btnAllProblems.TabIndex = 1
        Me.btnAllProblems.Text = "All Problems"
        Me.btnAllProblems.UseVisualStyleBackColor = True
        '
        'cmbTestSessions
        '
        Me.cmbTestSessions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTestSessions.FormattingEnabled = True
        Me.cmbTestSessions.Location = New System.Drawing.Point(6, 21)
        Me.cmbTestSessions.Name = "cmbTestSessions"
        Me.cmbTestSessions.Size = New System.Drawing.Size(163, 24)
        Me.cmbTestSessions.TabIndex = 0
        '
        'cbxRepeatSolvedProblem
        '
        Me.cbxRepeatSolvedProblem.AutoSize = True
        Me.cbxRepeatSolvedProblem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxRepeatSolvedProblem.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.cbxRepeatSolvedProblem.Location = New System.Drawing.Point(332, 80)
        Me.cbxRepeatSolvedProblem.Name = "cbxRepeatSolvedProblem"
        Me.cbxRepeatSolvedProblem.Size = New System.Drawing.Size(227, 20)
        Me.cbxRepeatSolvedProblem.TabIndex = 3
        Me.cbxRepeatSolvedProblem.Text = "Skip Previously Solved Problems"
        Me.cbxRepeatSolvedProblem.UseVisualStyleBackColor = True
        '
        'nudHard
        '
        Me.nudHard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudHard.Location = New System.Drawing.Point(274, 80)
        Me.nudHard.Name = "nudHard"
        Me.nudHard.Size = New System.Drawing.Size(40, 20)
        Me.nudHard.TabIndex = 22
        '
        'lblHard
        '
        Me.lblHard.AutoSize = True
        Me.lblHard.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHard.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblHard.Location = New System.Drawing.Point(230, 80)
        Me.lblHard.Name = "lblHard"
        Me.lblHard.Size = New System.Drawing.Size(38, 16)
        Me.lblHard.TabIndex = 21
        Me.lblHard.Text = "Hard"
        '
        'nudMedium
        '
        Me.nudMedium.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudMedium.Location = New System.Drawing.Point(170, 80)
        Me.nudMedium.Name = "nudMedium"
        Me.nudMedium.Size = New System.Drawing.Size(40, 20)
        Me.nudMedium.TabIndex = 20
        '
        'lblMedium
        '
        Me.lblMedium.AutoSize = True
        Me.lblMedium.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMedium.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblMedium.Location = New System.Drawing.Point(108, 80)
        Me.lblMedium.Name = "lblMedium"
        Me.lblMedium.Size = New System.Drawing.Size(56, 16)
        Me.lblMedium.TabIndex = 19
        Me.lblMedium.Text = "Medium"
        '
        'nudBasic
        '
        Me.nudBasic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudBasic.Location = New System.Drawing.Point(59, 80)
        Me.nudBasic.Name = "nudBasic"
        Me.nudBasic.Size = New System.Drawing.Size(43, 20)
        Me.nudBasic.TabIndex = 18
        '
        'lblBasic
        '
        Me.lblBasic.AutoSize = True
        Me.lblBasic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBasic.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblBasic.Location = New System.Drawing.Point(11, 80)
        Me.lblBasic.Name = "lblBasic"
        Me.lblBasic.Size = New System.Drawing.Size(42, 16)
        Me.lblBasic.TabIndex = 17
        Me.lblBasic.Text = "Basic"
        '
        'cbxBeeper
        '
        Me.cbxBeeper.AutoSize = True
        Me.cbxBeeper.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxBeeper.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.cbxBeeper.Location = New System.Drawing.Point(332, 49)
        Me.cbxBeeper.Name = "cbxBeeper"
        Me.cbxBeeper.Size = New System.Drawing.Size(72, 20)
        Me.cbxBeeper.TabIndex = 16
        Me.cbxBeeper.Text = "Beeper"
        Me.cbxBeeper.UseVisualStyleBackColor = True
        '
        'lblWelcome
        '
        Me.lblWelcome.AllowDrop = True
        Me.lblWelcome.AutoSize = True
        Me.lblWelcome.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcome.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblWelcome.Location = New System.Drawing.Point(522, 6)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(96, 24)
        Me.lblWelcome.TabIndex = 10
        Me.lblWelcome.Text = "Welcome "
        Me.lblWelcome.Visible = False
        '
        'btnPrepareTest
        '
        Me.btnPrepareTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrepareTest.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnPrepareTest.Location = New System.Drawing.Point(410, 47)
        Me.btnPrepareTest.Name = "btnPrepareTest"
        Me.btnPrepareTest.Size = New System.Drawing.Size(96, 23)
        Me.btnPrepareTest.TabIndex = 9
        Me.btnPrepareTest.Text = "Prepare Test"
        Me.btnPrepareTest.UseVisualStyleBackColor = True
        '
        'btnStartTest
        '
        Me.btnStartTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartTest.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnStartTest.Location = New System.Drawing.Point(526, 47)
        Me.btnStartTest.Name = "btnStartTest"
        Me.btnStartTest.Size = New System.Drawing.Size(71, 23)
        Me.btnStartTest.TabIndex = 8
        Me.btnStartTest.Text = "Start Test"
        Me.btnStartTest.UseVisualStyleBackColor = True
        '
        'lblMin
        '
        Me.lblMin.AutoSize = True
        Me.lblMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMin.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblMin.Location = New System.Drawing.Point(285, 51)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(29, 16)
        Me.lblMin.TabIndex = 6
        Me.lblMin.Text = "Min"
        '
        'nudTestTime
        '
        Me.nudTestTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudTestTime.Location = New System.Drawing.Point(242, 49)
        Me.nudTestTime.Name = "nudTestTime"
        Me.nudTestTime.Size = New System.Drawing.Size(42, 20)
        Me.nudTestTime.TabIndex = 5
        Me.nudTestTime.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'lblTestTime
        '
        Me.lblTestTime.AutoSize = True
        Me.lblTestTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestTime.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblTestTime.Location = New System.Drawing.Point(169, 49)
        Me.lblTestTime.Name = "lblTestTime"
        Me.lblTestTime.Size = New System.Drawing.Size(69, 16)
        Me.lblTestTime.TabIndex = 4
        Me.lblTestTime.Text = "Test Time"
        '
        'nudQuestionNumber
        '
        Me.nudQuestionNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudQuestionNumber.Location = New System.Drawing.Point(124, 49)
        Me.nudQuestionNumber.Name = "nudQuestionNumber"
        Me.nudQuestionNumber.Size = New System.Drawing.Size(39, 20)
        Me.nudQuestionNumber.TabIndex = 3
        Me.nudQuestionNumber.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'lblQuestionNumber
        '
        Me.lblQuestionNumber.AutoSize = True
        Me.lblQuestionNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuestionNumber.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblQuestionNumber.Location = New System.Drawing.Point(12, 49)
        Me.lblQuestionNumber.Name = "lblQuestionNumber"
        Me.lblQuestionNumber.Size = New System.Drawing.Size(104, 16)
        Me.lblQuestionNumber.TabIndex = 2
        Me.lblQuestionNumber.Text = "No. of Problems"
        '
        'lblChooseTopic
        '
        Me.lblChooseTopic.AutoSize = True
        Me.lblChooseTopic.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChooseTopic.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblChooseTopic.Location = New System.Drawing.Point(183, 7)
        Me.lblChooseTopic.Name = "lblChooseTopic"
        Me.lblChooseTopic.Size = New System.Drawing.Size(99, 24)
        Me.lblChooseTopic.TabIndex = 1
        Me.lblChooseTopic.Text = "Topic/Test"
        '
        'cmbSelectTopic
        '
        Me.cmbSelectTopic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelectTopic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSelectTopic.FormattingEnabled = True
        Me.cmbSelectTopic.Location = New System.Drawing.Point(288, 10)
        Me.cmbSelectTopic.Name = "cmbSelectTopic"
        Me.cmbSelectTopic.Size = New System.Drawing.Size(214, 21)
        Me.cmbSelectTopic.TabIndex = 0
        '
        'pnlTestPanel
        '
        Me.pnlTestPanel.AutoScroll = True
        Me.pnlTestPanel.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTestPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTestPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlTestPanel.Location = New System.Drawing.Point(0, 138)
        Me.pnlTestPanel.Name = "pnlTestPanel"
        Me.pnlTestPanel.Size = New System.Drawing.Size(1028, 519)
        Me.pnlTestPanel.TabIndex = 2
        '
        'frmSAT_Assistant
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1028, 657)
        Me.Controls.Add(Me.pnlTestPanel)
        Me.Controls.Add(Me.pnlSelect)
        Me.Controls.Add(Me.MenuStrip)
        Me.DoubleBuffered = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "frmSAT_Assistant"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "MATH SAT Assistant"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.pnlSelect.ResumeLayout(False)
        Me.pnlSelect.PerformLayout()
        Me.grpTestSessions.ResumeLayout(False)
        CType(Me.nudHard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMedium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBasic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTestTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudQuestionNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sdlgImageFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents LoginStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogoutStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlSelect As System.Windows.Forms.Panel
    Friend WithEvents cmbTestType As System.Windows.Forms.ComboBox
    Friend WithEvents lblTestType As System.Windows.Forms.Label
    Friend WithEvents lblRemaingTime As System.Windows.Forms.Label
    Friend WithEvents lblRemaining As System.Windows.Forms.Label
    Friend WithEvents lblMin2 As System.Windows.Forms.Label
    Friend WithEvents grpTestSessions As System.Windows.Forms.GroupBox
    Friend WithEvents btnReport As System.Windows.Forms.Button
    Friend WithEvents btnViewAnswers As System.Windows.Forms.Button
    Friend WithEvents btnFailProblems As System.Windows.Forms.Button
    Friend WithEvents btnAllProblems As System.Windows.Forms.Button
    Friend WithEvents cmbTestSessions As System.Windows.Forms.ComboBox
    Friend WithEvents cbxRepeatSolvedProblem As System.Windows.Forms.CheckBox
    Friend WithEvents nudHard As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblHard As System.Windows.Forms.Label
    Friend WithEvents nudMedium As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMedium As System.Windows.Forms.Label
    Friend WithEvents nudBasic As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBasic As System.Windows.Forms.Label
    Friend WithEvents cbxBeeper As System.Windows.Forms.CheckBox
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents btnPrepareTest As System.Windows.Forms.Button
    Friend WithEvents btnStartTest As System.Windows.Forms.Button
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents nudTestTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTestTime As System.Windows.Forms.Label
    Friend WithEvents nudQuestionNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblQuestionNumber As System.Windows.Forms.Label
    Friend WithEvents lblChooseTopic As System.Windows.Forms.Label
    Friend WithEvents cmbSelectTopic As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTestPanel As System.Windows.Forms.Panel
    Friend WithEvents OptionsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RandomizeByTopicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RandomizeByProblemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class

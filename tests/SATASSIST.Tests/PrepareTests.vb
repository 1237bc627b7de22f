Imports SATASSIST

''' <summary>
''' Checks test preparation: how the total splits into Basic, Medium and Hard, how problems are
''' drawn for one topic or for the regular test in either randomize mode, and what happens on a
''' shortfall, a database error or when earlier problems are left out. Each test logs in, prepares
''' through Prepare or the Prepare button, then compares the panels, the ModGlobal per-problem
''' arrays and the frmSAT_Assistant arrays with rows read straight from the database.
''' </summary>
Public Class PrepareTests

    ''' <summary>
    ''' Gives the level of every slot, in slot order, as one comma-separated string such as
    ''' "Basic,Basic,Medium".
    ''' </summary>
    Private Shared Function Levels() As String
        Return String.Join(",", Enumerable.Range(1, ModGlobal.NumberOfProblems).Select(Function(i) ModGlobal.LevelProblem(i)))
    End Function

    ''' <summary>
    ''' Each panel shows the problem's picture and its five answer pictures, and the correct answer
    ''' is the one the database holds for that problem.
    ''' </summary>
    Private Shared Sub AssertPanelsFromDatabase(ByVal count As Integer)
        ' One panel per problem, and NumberOfProblems agrees with the panel count.
        Assert.Equal(count, Main.pnlTestPanel.Controls.Count)
        Assert.Equal(count, ModGlobal.NumberOfProblems)
        ' Rows returns each row as its fields joined by single spaces, the same form as the string
        ' built inside the loop.
        Dim problems = Rows("SELECT Problem_ID, Topic_ID, Correct_Answer, Level_Problem FROM Problems")
        For i As Integer = 1 To count
            ' Problem ID, topic, correct answer and level of slot i must appear together in one
            ' row of Problems, so the arrays cannot mix data from different problems.
            Assert.Contains(frmSAT_Assistant.Array_Problem_ID(i) & " " & frmSAT_Assistant.Array_TopicID(i) & " " & frmSAT_Assistant.Correct_Answer(i) & " " & ModGlobal.LevelProblem(i), problems)
            ' TopicProblem holds the topic name, found in Topic() by the slot's Topic_ID.
            Assert.Equal(ModGlobal.Topic(frmSAT_Assistant.Array_TopicID(i)), ModGlobal.TopicProblem(i))
            Assert.Equal(400, frmSAT_Assistant.PictureBox(i).Image.Width)
            ' Index 4 is the fifth answer picture, so answer pictures run 0 to 4.
            Assert.NotNull(frmSAT_Assistant.PictureBoxAnswers(i, 4).Image)
        Next
        ' No problem is drawn twice in one test.
        Assert.Equal(count, Enumerable.Range(1, count).Select(Function(i) frmSAT_Assistant.Array_Problem_ID(i)).Distinct().Count())
        Assert.True(Main.btnStartTest.Enabled)
    End Sub

    <Fact>
    Public Sub TotalResplitsAndLevelBoxSetsTotal()
        UI.Run(Sub()
                   StartLoggedIn()
                   ' A total of 10 splits 4, 3, 3: the remainder of 10 divided by 3 goes to Basic;
                   ' 20 gives 8, 6, 6 by the same rule.
                   Main.nudQuestionNumber.Value = 10
                   Assert.Equal({4D, 3D, 3D}, {Main.nudBasic.Value, Main.nudMedium.Value, Main.nudHard.Value})
                   ' Changing a level box and leaving it sets the total to the sum of the three
                   ' boxes: 4 + 3 + 5 = 12.
                   Main.nudHard.Value = 5
                   Leave(Main.nudHard)
                   Assert.Equal(12D, Main.nudQuestionNumber.Value)
                   Assert.Equal({4D, 3D, 5D}, {Main.nudBasic.Value, Main.nudMedium.Value, Main.nudHard.Value})

                   ' Tabbing through a level box without changing it leaves the next total to resplit.
                   Leave(Main.nudBasic)
                   ' Nine splits evenly, 3, 3, 3, so the earlier hand-set Hard value does not
                   ' survive a new total.
                   Main.nudQuestionNumber.Value = 9
                   Assert.Equal({3D, 3D, 3D}, {Main.nudBasic.Value, Main.nudMedium.Value, Main.nudHard.Value})
               End Sub)
    End Sub

    <Fact>
    Public Sub OneTopicDrawsThatTopicByLevel()
        UI.Run(Sub()
                   StartLoggedIn()
                   ' Prepare with only a topic name gives six problems here, two per level.
                   Prepare("Geometry")
                   AssertPanelsFromDatabase(6)
                   ' Every slot comes from topic 2, the ID that login maps to Geometry.
                   Assert.All(Enumerable.Range(1, 6), Sub(i) Assert.Equal(2, frmSAT_Assistant.Array_TopicID(i)))
                   ' Slots are ordered by level: all Basic first, then Medium, then Hard.
                   Assert.Equal("Basic,Basic,Medium,Medium,Hard,Hard", Levels())
                   Assert.Empty(Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub RegularTestByProblemDrawsFromAllTopics()
        UI.Run(Sub()
                   StartLoggedIn()
                   ' Choosing by-problem mode disables its own menu item and enables the by-topic
                   ' item.
                   Main.RandomizeByProblemToolStripMenuItem.PerformClick()
                   Assert.False(Main.RandomizeByProblemToolStripMenuItem.Enabled)
                   Assert.True(Main.RandomizeByTopicToolStripMenuItem.Enabled)
                   Prepare("Regular Math Test", 12)
                   AssertPanelsFromDatabase(12)
                   Assert.Equal("Basic,Basic,Basic,Basic,Medium,Medium,Medium,Medium,Hard,Hard,Hard,Hard", Levels())
                   ' More than one topic among the twelve shows that by-problem mode draws from
                   ' the whole Problems table.
                   Assert.True(Enumerable.Range(1, 12).Select(Function(i) frmSAT_Assistant.Array_TopicID(i)).Distinct().Count() > 1)
               End Sub)
    End Sub

    <Fact>
    Public Sub RegularTestByTopicGivesEachTopicASlot()
        UI.Run(Sub()
                   StartLoggedIn()
                   Prepare("Regular Math Test")
                   AssertPanelsFromDatabase(6)
                   Assert.Equal("Basic,Basic,Medium,Medium,Hard,Hard", Levels())
                   ' With four topics, the first four slots get each topic once.
                   Assert.Equal({1, 2, 3, 4}, Enumerable.Range(1, 4).Select(Function(i) frmSAT_Assistant.Array_TopicID(i)).OrderBy(Function(t) t))
               End Sub)
    End Sub

    <Fact>
    Public Sub ShortfallWarnsAndBuildsNothing()
        UI.Run(Sub()
                   StartLoggedIn()
                   ' A total of 6 with Basic raised to 7 by hand asks for seven Basic Algebra
                   ' problems; only six exist unsolved, so a single shortfall message appears and
                   ' no panel is built.
                   Main.nudQuestionNumber.Value = 6
                   Main.nudBasic.Value = 7
                   Leave(Main.nudBasic)
                   Main.cmbSelectTopic.SelectedItem = "Algebra"
                   Main.btnPrepareTest.PerformClick()
                   Assert.Equal({"You have only 6 unsolved Basic Problems left in the Database!"}, Messages)
                   Assert.Equal(0, Main.pnlTestPanel.Controls.Count)
                   Assert.False(Main.btnStartTest.Enabled)

                   ' By topic, SHSAT has no problems in topics 3 and 4, which each get a slot.
                   Messages.Clear()
                   ' Two topics fall short here, yet only one message appears: the first shortfall
                   ' ends preparation.
                   Main.cmbTestType.SelectedItem = "SHSAT"
                   Prepare("Regular Math Test")
                   Assert.Single(Messages)
                   Assert.Matches("^You have only \d unsolved (Basic|Medium|Hard) Problems from the Topic \w.* left in the Database!$", Messages(0))
                   Assert.Equal(0, Main.pnlTestPanel.Controls.Count)
                   Assert.False(Main.btnStartTest.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub DatabaseErrorWarnsAndBuildsNothing()
        Try
            UI.Run(Sub()
                       StartLoggedIn()
                       ' With the table renamed every problem query fails; each mode shows the
                       ' error once and builds no panels.
                       Exec("RENAME TABLE Problems TO Problems_Off")
                       Prepare("Regular Math Test")
                       Main.RandomizeByProblemToolStripMenuItem.PerformClick()
                       Prepare("Regular Math Test")
                       Assert.Equal({"Error Accessing the Database", "Error Accessing the Database"}, Messages)
                       Assert.Equal(0, Main.pnlTestPanel.Controls.Count)
                       Assert.False(Main.btnStartTest.Enabled)
                   End Sub)
        Finally
            ' Runs even when an assertion fails, so later tests find the table under its usual
            ' name.
            Exec("RENAME TABLE IF EXISTS Problems_Off TO Problems")
        End Try
    End Sub

    <Fact>
    Public Sub SkipSolvedLeavesOutThisStudentsEarlierProblems()
        UI.Run(Sub()
                   ' Alice solved four of Geometry's six Basic problems (2, 14, 26, 38, 50, 62); bob solved the other two.
                   Exec("INSERT INTO Sessions VALUES (1, 1, '2026-12-01 10:00:00'), (2, 2, '2026-12-01 11:00:00')")
                   ' Problem 14 was failed yet is still left out, so any earlier problem of this
                   ' student counts, whatever its status.
                   Exec("INSERT INTO Session_Problems VALUES (1, 2, 10, 'Pass'), (1, 14, 10, 'Fail'), (1, 26, 10, 'Pass'), (1, 38, 10, 'Pass'), (2, 50, 10, 'Pass'), (2, 62, 10, 'Pass')")
                   StartLoggedIn()
                   ' After login the box starts checked, the state in which this student's earlier
                   ' problems are left out.
                   Assert.True(Main.cbxRepeatSolvedProblem.Checked)
                   Prepare("Geometry")
                   ' Of Geometry's six Basic problems only 50 and 62 remain, since the other
                   ' student's sessions do not count.
                   Assert.Equal({50, 62}, {frmSAT_Assistant.Array_Problem_ID(1), frmSAT_Assistant.Array_Problem_ID(2)}.OrderBy(Function(p) p))

                   ' Three Basic problems are asked for while two remain unsolved, so the
                   ' shortfall message names 2.
                   Main.nudBasic.Value = 3
                   Leave(Main.nudBasic)
                   Main.btnPrepareTest.PerformClick()
                   Assert.Equal({"You have only 2 unsolved Basic Problems left in the Database!"}, Messages)

                   Main.cbxRepeatSolvedProblem.Checked = False
                   Main.btnPrepareTest.PerformClick()
                   ' Unchecked, earlier problems may be drawn again: 3 Basic + 2 Medium + 2 Hard
                   ' give 7 panels.
                   Assert.Equal(7, Main.pnlTestPanel.Controls.Count)
               End Sub)
    End Sub

End Class

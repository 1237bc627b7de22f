Public Class frmTimeSpent

    ''' <summary>
    ''' Builds the report of the test in hand, one row per problem, each time the form loads.
    ''' </summary>
    Private Sub frmTimeSpent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim rows As New List(Of BusinessObjects)

        For i As Integer = 1 To ModGlobal.NumberOfProblems
            rows.Add(New BusinessObjects(i, ModGlobal.ProblemTime(i), ModGlobal.LevelProblem(i), ModGlobal.TopicProblem(i), _
                                         ModGlobal.ActiveStudentName, ModGlobal.countSolvedProblems, ModGlobal.NumberOfProblems, _
                                         ModGlobal.countSolvedProblems / ModGlobal.NumberOfProblems * 100, _
                                         ModGlobal.AnswerStatus(i), ModGlobal.DateofTest))
        Next i

        dgvTimeSpent.DataSource = rows

    End Sub

End Class

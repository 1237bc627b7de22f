''' <summary>
''' State shared by the forms: the logged-in student, the level split, the test in hand and its
''' per-problem results, which the time report reads. Per-problem arrays are indexed from 1.
''' </summary>
Module ModGlobal

    Public SuccessLogin As Boolean
    Public ActiveStudentID As Integer
    Public ActiveStudentName As String
    ''' <summary>
    ''' Topic names indexed by Topic_ID, filled at login; numTopics is the highest index.
    ''' </summary>
    Public Topic() As String
    Public numTopics As Integer

    Public NumberBasic As Integer
    Public NumberMedium As Integer
    Public NumberHard As Integer
    Public NumberOfProblems As Integer
    Public countSolvedProblems As Integer
    Public ActiveFrameNumber As Integer
    Public AllProblems_FailedProblemsClicked As Boolean
    Public TestFinished As Boolean
    ''' <summary>
    ''' DateAndTime.Timer value when the active problem became active.
    ''' </summary>
    Public StartProblem As Double
    Public DateofTest As String

    Public ProblemTime(100) As Double
    Public AnswerStatus(100) As String
    Public LevelProblem(100) As String
    Public TopicProblem(100) As String

End Module

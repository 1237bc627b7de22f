''' <summary>
''' Holds one row of test-result data as a plain mutable record: which problem, its level and topic,
''' time spent and answer status, plus per-student totals such as solved count, problem count and
''' result percent. Each value is set by the constructor and can then be read or overwritten through
''' its matching property, with no validation or computed fields.
''' </summary>
Public Class BusinessObjects

    Private m_ProblemNumber As Integer
    Private m_TimeSpent As Double
    Private m_ProblemLevel As String
    Private m_ProblemTopic As String
    Private m_StatusAnswer As String
    Private m_TestDate As String
    Private m_StudentName As String
    Private m_NumberSolvedProblems As Integer
    Private m_NumberProblems As Integer
    Private m_ResultPercent As Double

    ''' <summary>
    ''' Arguments are stored in field order except that StatusAnswer and TestDate come last, after
    ''' ResultPercent, so positional callers must follow this parameter order rather than the field
    ''' layout.
    ''' </summary>
    Public Sub New(ByVal ProblemNumber As Integer, ByVal TimeSpent As Double, _
                   ByVal ProblemLevel As String, ByVal ProblemTopic As String, _
                   ByVal StudentName As String, ByVal NumberSolvedProblems As Integer, _
                   ByVal NumberProblems As Integer, ByVal ResultPercent As Double, _
                   ByVal StatusAnswer As String, ByVal TestDate As String)
        m_ProblemNumber = ProblemNumber
        m_TimeSpent = TimeSpent
        m_ProblemLevel = ProblemLevel
        m_ProblemTopic = ProblemTopic
        m_StatusAnswer = StatusAnswer
        m_TestDate = TestDate
        m_StudentName = StudentName
        m_NumberSolvedProblems = NumberSolvedProblems
        m_NumberProblems = NumberProblems
        m_ResultPercent = ResultPercent
    End Sub


    Public Property ProblemNumber() As Integer
        Get
            Return m_ProblemNumber
        End Get
        Set(ByVal value As Integer)
            m_ProblemNumber = value
        End Set
    End Property

    Public Property TimeSpent() As Double
        Get
            Return m_TimeSpent
        End Get
        Set(ByVal value As Double)
            m_TimeSpent = value
        End Set
    End Property

    Public Property ProblemLevel() As String
        Get
            Return m_ProblemLevel
        End Get
        Set(ByVal value As String)
            m_ProblemLevel = value
        End Set
    End Property

    Public Property TestDate() As String
        Get
            Return m_TestDate
        End Get
        Set(ByVal value As String)
            m_TestDate = value
        End Set
    End Property

    Public Property StatusAnswer() As String
        Get
            Return m_StatusAnswer
        End Get
        Set(ByVal value As String)
            m_StatusAnswer = value
        End Set
    End Property

    Public Property ProblemTopic() As String
        Get
            Return m_ProblemTopic
        End Get
        Set(ByVal value As String)
            m_ProblemTopic = value
        End Set
    End Property

    Public Property StudentName() As String
        Get
            Return m_StudentName
        End Get
        Set(ByVal value As String)
            m_StudentName = value
        End Set
    End Property

    Public Property NumberSolvedProblems() As Integer
        Get
            Return m_NumberSolvedProblems
        End Get
        Set(ByVal value As Integer)
            m_NumberSolvedProblems = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as String over an Integer field, so with implicit conversion the getter turns 12
    ''' into "12" and the setter converts text such as "12" back to a number; the value assigned
    ''' must be numeric text.
    ''' </summary>
    Public Property NumberProblems() As String
        Get
            Return m_NumberProblems
        End Get
        Set(ByVal value As String)
            m_NumberProblems = value
        End Set
    End Property

    ''' <summary>
    ''' Same String-over-Double pattern: a stored 87.5 reads back as "87.5", and assigned text is
    ''' converted to Double using the current culture's number format.
    ''' </summary>
    Public Property ResultPercent() As String
        Get
            Return m_ResultPercent
        End Get
        Set(ByVal value As String)
            m_ResultPercent = value
        End Set
    End Property


End Class

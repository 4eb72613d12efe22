Option Strict On
Option Explicit On
''' <summary>
''' Accumulates one team's pool-play record. All counters start at zero and change only through the
''' setters, so nothing in this class derives ranking points or a seed.
''' </summary>
Public Class PoolSeedResult
    Private ivTeam As Team
    Private ivWins As Short = 0
    Private ivLosses As Short = 0
    Private ivTies As Short = 0
    ''' <summary>
    ''' Created once per result and handed out by reference through Head2Head. Callers therefore add
    ''' to and read this same table, and what its keys and values hold is decided by them.
    ''' </summary>
    Private ivHead2Head As New Hashtable
    Private ivAllowedPoints As Short = 0
    Private ivScoredPoints As Short = 0
    Private ivRankingPoints As Short = 0
    ''' <summary>
    ''' Stays at zero until a caller assigns BracketSeed.
    ''' </summary>
    Private ivBracketSeed As Short
    Private ivPool As Pool
    ''' <summary>
    ''' The team and its pool are fixed here, since FromPool and Team are read-only afterward.
    ''' </summary>
    Public Sub New(ByVal pTeam As Team, ByVal pPool As Pool)
        ivTeam = pTeam
        ivPool = pPool
    End Sub
    Public ReadOnly Property FromPool() As Pool
        Get
            Return ivPool
        End Get
    End Property
    Public ReadOnly Property Team() As Team
        Get
            Return ivTeam
        End Get
    End Property
    Public Property Wins() As Short
        Get
            Return ivWins
        End Get
        Set(ByVal Value As Short)
            ivWins = Value
        End Set
    End Property
    Public Property Losses() As Short
        Get
            Return ivLosses
        End Get
        Set(ByVal Value As Short)
            ivLosses = Value
        End Set
    End Property
    Public Property Ties() As Short
        Get
            Return ivTies
        End Get
        Set(ByVal Value As Short)
            ivTies = Value
        End Set
    End Property
    Public ReadOnly Property Head2Head() As Hashtable
        Get
            Return ivHead2Head
        End Get
    End Property
    Public Property AllowedPoints() As Short
        Get
            Return ivAllowedPoints
        End Get
        Set(ByVal Value As Short)
            ivAllowedPoints = Value
        End Set
    End Property
    Public Property ScoredPoints() As Short
        Get
            Return ivScoredPoints
        End Get
        Set(ByVal Value As Short)
            ivScoredPoints = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored exactly as given; nothing in this class computes it from Wins, Losses or Ties.
    ''' </summary>
    Public Property RankingPoints() As Short
        Get
            Return ivRankingPoints
        End Get
        Set(ByVal Value As Short)
            ivRankingPoints = Value
        End Set
    End Property
    Public Property BracketSeed() As Short
        Get
            Return ivBracketSeed
        End Get
        Set(ByVal Value As Short)
            ivBracketSeed = Value
        End Set
    End Property
End Class

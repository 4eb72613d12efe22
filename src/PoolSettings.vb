Imports System.Data.OleDb
''' <summary>
''' Holds one division's pool-play settings. The defaults are one pool, one round, one winner
''' per pool, advantage seeding, the most-points-for tie-breaker and a 3/0/1 win/loss/tie point
''' scale. These stay in effect until a setter runs or load finds a row.
''' </summary>
Public Class PoolSettings
    ''' <summary>
    ''' Set only through setDivision and read only by getTotalNumberOfTeamsToGoToBracket.
    ''' persist and load take their division as a parameter instead of using this field.
    ''' </summary>
    Dim ivDivision As Division
    Private ivNumPools As Short = 1
    Private ivNumRounds As Short = 1
    Private ivSeedType As SEED_TYPE = SEED_TYPE.ADVANTAGE
    Private ivNumPoolWin As Short = 1
    Private ivTieBreaker As TIEBREAKER_TYPE = TIEBREAKER_TYPE.MOST_POINTS_FOR
    Private ivWinPointScale As Short = 3
    Private ivLossPointScale As Short = 0
    Private ivTiePointScale As Short = 1

    Public Sub setDivision(ByVal pDivision As Division)
        ivDivision = pDivision
    End Sub

    'set number of pools
    Public Sub setNumberOfPools(ByVal pNum As Short)
        ivNumPools = pNum
    End Sub
    Public Function getNumberOfPools() As Short
        Return ivNumPools
    End Function

    Public Sub setNumberOfPoolWinners(ByVal pNum As Short)
        ivNumPoolWin = pNum
    End Sub
    Public Function getNumberOfPoolWinners() As Short
        Return ivNumPoolWin
    End Function

    Public Sub setNumberOfRounds(ByVal pNum As Short)
        ivNumRounds = pNum
    End Sub
    Public Function getNumberOfRounds() As Short
        Return ivNumRounds
    End Function

    ''' <summary>
    ''' Caps winners per pool times pool count at the division's team count. For example, 4
    ''' pools with 2 winners each gives 8, but a division of only 6 teams returns 6. setDivision
    ''' must have been called first, or the team lookup throws a NullReferenceException.
    ''' </summary>
    Public Function getTotalNumberOfTeamsToGoToBracket() As Short
        Dim lvNumWinners As Short = (getNumberOfPoolWinners() * getNumberOfPools())
        If lvNumWinners > ivDivision.getTeamCollection.NumTeams Then
            lvNumWinners = ivDivision.getTeamCollection.NumTeams
        End If
        Return lvNumWinners
    End Function

    Public Sub setSeedType(ByVal pNum As SEED_TYPE)
        ivSeedType = pNum
    End Sub
    Public Function getSeedType() As SEED_TYPE
        Return ivSeedType
    End Function

    Public Sub setTieBreakerStyle(ByVal pNum As TIEBREAKER_TYPE)
        ivTieBreaker = pNum
    End Sub
    Public Function getTieBreakerStyle() As TIEBREAKER_TYPE
        Return ivTieBreaker
    End Function

    Public Property PointsForWin() As Short
        Get
            Return ivWinPointScale
        End Get
        Set(ByVal Value As Short)
            ivWinPointScale = Value
        End Set
    End Property
    Public Property PointsForLoss() As Short
        Get
            Return ivLossPointScale
        End Get
        Set(ByVal Value As Short)
            ivLossPointScale = Value
        End Set
    End Property
    Public Property PointsForTie() As Short
        Get
            Return ivTiePointScale
        End Get
        Set(ByVal Value As Short)
            ivTiePointScale = Value
        End Set
    End Property

    ''' <summary>
    ''' Compares all eight settings field by field and returns True if any one of them differs.
    ''' The division reference is not compared. Every check runs even after a difference is
    ''' found, so the order of the checks does not change the result.
    ''' </summary>
    Public Function isDifferent(ByVal pSettings As PoolSettings) As Boolean
        isDifferent = False
        If getNumberOfPools() <> pSettings.getNumberOfPools() Then
            isDifferent = True
        End If
        If getNumberOfPoolWinners() <> pSettings.getNumberOfPoolWinners() Then
            isDifferent = True
        End If
        If getNumberOfRounds() <> pSettings.getNumberOfRounds() Then
            isDifferent = True
        End If
        If getSeedType() <> pSettings.getSeedType() Then
            isDifferent = True
        End If
        If getTieBreakerStyle() <> pSettings.getTieBreakerStyle() Then
            isDifferent = True
        End If
        If PointsForLoss <> pSettings.PointsForLoss Then
            isDifferent = True
        End If
        If PointsForTie <> pSettings.PointsForTie Then
            isDifferent = True
        End If
        If PointsForWin <> pSettings.PointsForWin Then
            isDifferent = True
        End If
    End Function

    ''' <summary>
    ''' Narrower than isDifferent: only pool count, round count and seed type are compared. A
    ''' change limited to winners per pool, tie-breaker or point values returns False here,
    ''' while isDifferent returns True.
    ''' </summary>
    Public Function isMajorlyDifferent(ByVal pSettings As PoolSettings) As Boolean
        isMajorlyDifferent = False
        If getNumberOfPools() <> pSettings.getNumberOfPools() Then
            isMajorlyDifferent = True
        End If
        If getNumberOfRounds() <> pSettings.getNumberOfRounds() Then
            isMajorlyDifferent = True
        End If
        If getSeedType() <> pSettings.getSeedType() Then
            isMajorlyDifferent = True
        End If
    End Function

#Region "Persistency"
    ''' <summary>
    ''' Always inserts a new row, keyed by the passed division's ID rather than ivDivision. The
    ''' connection must already be open, and it is left open afterward.
    ''' </summary>
    Public Sub persist(ByVal pOleConnection As OleDbConnection, ByVal pDivision As Division)
        Dim lvCommand As New OleDbCommand
        lvCommand.Connection = pOleConnection
        ' OleDb binds ? placeholders by position and ignores parameter names, so the
        ' AddWithValue calls below must stay in the same order as this column list.
        lvCommand.CommandText = "INSERT INTO POOLSETTINGS (NumPools,NumRounds,SeedType,NumPoolWin,TieBreaker,WinPointScale,LossPointScale,TiePointScale,DivisionID)"
        lvCommand.CommandText &= " VALUES (?,?,?,?,?,?,?,?,?)"
        ' Each Short or enum value is widened with CInt, so every parameter is sent as an
        ' integer.
        lvCommand.Parameters.AddWithValue("@NumPools", CInt(getNumberOfPools()))
        lvCommand.Parameters.AddWithValue("@NumRounds", CInt(getNumberOfRounds()))
        lvCommand.Parameters.AddWithValue("@SeedType", CInt(getSeedType()))
        lvCommand.Parameters.AddWithValue("@NumPoolWin", CInt(getNumberOfPoolWinners()))
        lvCommand.Parameters.AddWithValue("@TieBreaker", CInt(getTieBreakerStyle()))
        lvCommand.Parameters.AddWithValue("@WinPointScale", CInt(PointsForWin))
        lvCommand.Parameters.AddWithValue("@LossPointScale", CInt(PointsForLoss))
        lvCommand.Parameters.AddWithValue("@TiePointScale", CInt(PointsForTie))
        lvCommand.Parameters.AddWithValue("@DivisionID", CInt(pDivision.getID))
        lvCommand.ExecuteNonQuery()
        lvCommand.Dispose()
        lvCommand = Nothing
    End Sub

    ''' <summary>
    ''' Takes the division ID from the parameter, not from ivDivision. If no row matches, every
    ''' field keeps its current value, so a freshly built object keeps its defaults.
    ''' </summary>
    Public Sub load(ByVal pOleConnection As OleDbConnection, ByVal pDivision As Division)
        'pull all pool setting for this Division,
        '1 division should only have 1 set of settings
        Dim lvCommand As New OleDbCommand
        lvCommand.Connection = pOleConnection
        lvCommand.CommandText = "SELECT * FROM POOLSETTINGS WHERE DivisionID = ?"
        lvCommand.Parameters.AddWithValue("@DivisionID", CInt(pDivision.getID))
        Dim lvReader As OleDbDataReader = lvCommand.ExecuteReader
        ' Only the first matching row is read, and any further rows are ignored.
        If lvReader.Read Then
            ' Reader values come back as Object and are narrowed to Short and the enum types
            ' implicitly. This assignment compiles only while Option Strict is off for this
            ' file.
            setNumberOfPools(lvReader("NumPools"))
            setNumberOfRounds(lvReader("NumRounds"))
            setSeedType(lvReader("SeedType"))
            setNumberOfPoolWinners(lvReader("NumPoolWin"))
            setTieBreakerStyle(lvReader("TieBreaker"))
            PointsForWin = lvReader("WinPointScale")
            PointsForLoss = lvReader("LossPointScale")
            PointsForTie = lvReader("TiePointScale")
        End If
        ' The reader is closed before returning because an OleDb connection cannot run another
        ' command while a reader on it is still open.
        lvReader.Close()
        lvCommand.Dispose()
        lvCommand = Nothing
    End Sub
#End Region
End Class

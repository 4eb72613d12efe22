Imports System.Data.OleDb
''' <summary>
''' A numbered group of teams together with its round-by-round games. It reports its own state,
''' moves its qualifying teams into the division's bracket, and writes itself to or reads itself
''' from the POOLTEAMS and POOLGAMES tables.
''' </summary>
Public Class Pool
    Private ivTeams As TeamCollection
    Private ivGames As RoundGamesCollection
    Private ivID As Short
    Private ivDivision As Division
    Public Sub New(ByVal pID As Short, ByVal pDivision As Division)
        ivID = pID
        ivTeams = New TeamCollection(Me)
        ivDivision = pDivision
    End Sub
    Public ReadOnly Property ID() As Short
        Get
            Return ivID
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return "Pool " & ivID
        End Get
    End Property
    Public Sub clearTeams()
        ivTeams.Clear()
    End Sub
    Public Sub addTeam(ByVal pTeam As Team)
        ivTeams.addExistingTeam(pTeam)
    End Sub
    ''' <summary>
    ''' Scans rounds 1 to the highest round and stops after the first round that holds a game with
    ''' no result. A pool with no rounds counts as finished.
    ''' </summary>
    Public Function allGamesFinished() As Boolean
        Dim lRound As Short = 1
        Dim lReturn As Boolean = True
        While lRound <= ivGames.getHighestRound And lReturn
            For Each lGame As Game In ivGames.getAllGames(lRound)
                If lGame.getGameState = GAME_STATE.UNPLAYED Then
                    lReturn = False
                End If
            Next
            lRound += 1
        End While
        Return lReturn
    End Function
    ''' <summary>
    ''' Places each team this pool qualified (bracket seed above zero) into the bracket node that
    ''' holds that seed, on whichever side's seed matches. Node seed numbers must already be
    ''' assigned, as seedAdvantage does.
    ''' </summary>
    Public Sub promoteTeamsToBracket()
        Dim lCol As ArrayList = ivDivision.getPoolManager.getPoolSeedResults
        Dim lNode As BracketNode
        For Each lResult As PoolSeedResult In lCol
            If lResult.FromPool.ID = ID AndAlso lResult.BracketSeed > 0 Then
                lNode = ivDivision.getBracket.getNodeBySeedNum(lResult.BracketSeed)
                If lNode.getTopSeedNum = lResult.BracketSeed Then
                    lNode.setTopTeam(lResult.Team)
                Else
                    lNode.setBottomTeam(lResult.Team)
                End If
            End If
        Next
    End Sub
    Public Function getDivision() As Division
        Return ivDivision
    End Function
    Public Function getTeams() As TeamCollection
        Return ivTeams
    End Function
    Public Sub setRoundGamesCollection(ByVal pRoundGames As RoundGamesCollection)
        ivGames = pRoundGames
    End Sub
    Public Function getRoundGamesCollection() As RoundGamesCollection
        Return ivGames
    End Function
    ''' <summary>
    ''' Best (lowest) seed among the pool's teams; the result is 9999 when the pool has no teams.
    ''' </summary>
    Public Function getPoolRank() As Short
        Dim lReturn As Short = 9999
        For Each lTeam As Team In ivTeams
            If lTeam.Seed < lReturn Then
                lReturn = lTeam.Seed
            End If
        Next
        Return lReturn
    End Function

    ''' <summary>
    ''' Looks only at the highest pool-type round and returns its scheduled game with the latest
    ''' time. On a tie the first game found is kept, and Nothing means no game in that round is
    ''' scheduled.
    ''' </summary>
    Public Function getLatestPoolGame() As Game
        Dim lRes As RoundGames
        Dim lReturn, lTemp As Game
        lRes = ivGames.getRoundGames(getRoundGamesCollection().getHighestRound, ROUND_TYPE.POOL)
        lReturn = Nothing
        For Each lTemp In lRes
            If lTemp.isScheduled Then
                If lReturn Is Nothing Then
                    lReturn = lTemp
                Else
                    Dim lDT As Date = lReturn.getTimeSlot.getTime
                    If lDT.CompareTo(lTemp.getTimeSlot.getTime) < 0 Then
                        lReturn = lTemp
                    End If
                End If
            End If
        Next
        Return lReturn
    End Function

    ''' <summary>
    ''' Uses INSERT only: one POOLTEAMS row per team, then one POOLGAMES row per game with its round
    ''' number and round type. The division ID written is that of the passed division, not the
    ''' stored one.
    ''' </summary>
    Public Sub persist(ByVal pOleConnection As OleDbConnection, ByVal pDivision As Division)
        Dim lCommand As OleDbCommand = New OleDbCommand
        lCommand.Connection = pOleConnection
        Dim lRounds As RoundGames
        For Each lTeam As Team In ivTeams
            lCommand.CommandText = "INSERT INTO POOLTEAMS (ID,TeamID,DivisionID)"
            lCommand.CommandText += " VALUES (" & ivID & "," & lTeam.getID & _
                          "," & pDivision.getID & ")"
            lCommand.ExecuteNonQuery()
        Next
        ' Team rows are still written when no games collection has been set.
        If Not ivGames Is Nothing Then
            For Each lRounds In ivGames
                For Each lGame As Game In lRounds
                    lCommand.CommandText = "INSERT INTO POOLGAMES (PoolID,GameID,Round,RoundType,DivisionID)"
                    lCommand.CommandText += " VALUES (" & ivID & "," & lGame.getID & _
                                  "," & lRounds.RoundNumber & "," & lRounds.RoundType & "," & pDivision.getID & ")"
                    lCommand.ExecuteNonQuery()
                Next
            Next

        End If
        lCommand.Dispose()
    End Sub
    ''' <summary>
    ''' Replaces the teams and games with the rows for this pool's ID and division, resolving team
    ''' IDs against the division's team collection. Each reader is closed before the command runs
    ''' again.
    ''' </summary>
    Public Sub load(ByVal pOleConnection As OleDbConnection)
        Dim lCommand As OleDbCommand = New OleDbCommand
        Dim lReader As OleDbDataReader
        Dim lGame As Game
        lCommand.Connection = pOleConnection
        lCommand.CommandText = "SELECT * FROM POOLTEAMS WHERE ID = " & ID & " AND DivisionID = " & ivDivision.getID
        lReader = lCommand.ExecuteReader
        ivTeams = New TeamCollection(Me)
        While lReader.Read
            ivTeams.addExistingTeam(ivDivision.getTeamCollection.getTeamByID(lReader("TeamID")))
        End While
        lReader.Close()

        lCommand.CommandText = "SELECT * FROM POOLGAMES WHERE PoolID = " & ID & " AND DivisionID = " & ivDivision.getID
        lReader = lCommand.ExecuteReader
        ivGames = New RoundGamesCollection(ivDivision)
        Dim lGames As RoundGames
        While lReader.Read
            ' Each row gets its own RoundGames holding a single game, and combining rows of the
            ' same round is left to RoundGamesCollection.add.
            lGames = New RoundGames(ivDivision)
            lGame = GameFactory.getGame(lReader("GameID"))
            lGames.RoundNumber = lReader("Round")
            lGames.RoundType = lReader("RoundType")
            lGames.add(lGame)
            ivGames.add(lGames)
        End While
        lReader.Close()
        lCommand.Dispose()
    End Sub
End Class

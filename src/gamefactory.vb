Option Strict Off
Option Explicit On 

Imports System.Data.OleDb

''' <summary>
''' Creates, numbers and keeps every Game in one shared collection, and writes that collection to an
''' OleDb database and reads it back. Round 1 pool games pair each team with every later team, and
''' later pool rounds copy an earlier round with home and away swapped. Both paths go through
''' createGame, which raises the shared ID counter and stores the game under its ID text. Loading
''' rebuilds games that hold only team IDs, so loadStubs must run after load, once divisions and
''' their teams exist. initialize empties the counter and the collection before a fresh build or
''' reload.
''' </summary>
Module GameFactory

    ' Factory to generate games using different algorithm

    ' Keeper of the unique game id

    Dim ivGameIDCounter As Short = 0
    ''' <summary>
    ''' Games are keyed by CStr of their ID, and getGame, both remove methods and load all use that
    ''' key form.
    ''' </summary>
    Dim ivGames As Collection = New Collection()


    Public Sub initialize()
        ivGameIDCounter = 0
        ivGames = New Collection()
    End Sub

    ' Pool play game algorithms
    Public Function generateRound1GamesForPool(ByVal pTeams As TeamCollection) As RoundGames

        Dim lGames As RoundGames

        lGames = generateSingleRoundGame(pTeams)
        lGames.RoundNumber = 1
        lGames.RoundType = ROUND_TYPE.POOL
        generateRound1GamesForPool = lGames

    End Function

    ''' <summary>
    ''' The result is assigned only inside the If, so a pRound of 1 or less returns Nothing.
    ''' </summary>
    Public Function generateLaterRoundGamesForPool(ByVal pRG As RoundGames, ByVal pRound As Short, ByVal pDivision As Division) As RoundGames

        Dim lGames As RoundGames

        If pRound > 1 Then      ' This routine only generates pool greater than round 1
            lGames = copyInverseHomeAway(pRG, pDivision)
            lGames.RoundNumber = pRound
            lGames.RoundType = ROUND_TYPE.POOL
            generateLaterRoundGamesForPool = lGames
        End If

    End Function

    ''' <summary>
    ''' Each copy takes a fresh ID from createGame, so a later round never shares game IDs with the
    ''' round it copies, and its order follows the source round's enumeration.
    ''' </summary>
    Private Function copyInverseHomeAway(ByVal pRoundGames As RoundGames, ByVal pDivision As Division) As RoundGames

        ' Copies the round Games switching home and away teams

        Dim lOldGame As Game
        Dim lNewGame As Game
        Dim lGames As RoundGames

        lGames = New RoundGames(pDivision)

        For Each lOldGame In pRoundGames
            lNewGame = GameFactory.createGame(pDivision)
            lNewGame.setAwayTeam(lOldGame.getHomeTeam)
            lNewGame.setHomeTeam(lOldGame.getAwayTeam)
            lGames.add(lNewGame)
        Next

        copyInverseHomeAway = lGames

    End Function

    Private Function generateSingleRoundGame(ByVal pTeams As TeamCollection) As RoundGames

        ' Pool play game setup algorithims based on the total number of teams in the pool
        ' Takes a team collection and generates round 1 pool play games

        ' set the home and away teams in pool play to alternate
        Dim i, j As Short
        Dim lG As Game
        Dim lGames As RoundGames

        lGames = New RoundGames(pTeams.getDivision)

        ' Every unordered pair with i < j is made once, so n teams give n(n-1)/2 games: 4 teams
        ' give 6. With fewer than two teams the outer loop does not run and the round is empty.
        For i = 0 To pTeams.Count - 2
            For j = i + 1 To pTeams.Count - 1
                lG = createGame(pTeams.getDivision)

                ' The home side alternates by the parity of i+j. For pair (0,1) the sum is odd and
                ' team 0 is home, for (0,2) it is even and team 2 is home, and for (1,2) it is odd
                ' and team 1 is home.
                If UtilityFunctions.isOdd(j + i) Then
                    lG.setAwayTeam(pTeams.index(j))
                    lG.setHomeTeam(pTeams.index(i))
                Else
                    lG.setAwayTeam(pTeams.index(i))
                    lG.setHomeTeam(pTeams.index(j))
                End If
                lGames.add(lG)
            Next
        Next

        generateSingleRoundGame = lGames

    End Function

    Public Function createGame(ByVal pDivision As Division) As Game
        ' The counter is raised before use, so IDs start at 1 after initialize. Collection.Add
        ' throws if another game already holds the same ID key.
        ivGameIDCounter += 1S
        Dim lGame As Game
        lGame = New Game(ivGameIDCounter, pDivision.getID)
        ivGames.Add(lGame, CStr(lGame.getID))
        createGame = lGame
    End Function

    Public Function getGame(ByVal pID As Short) As Game
        Dim lGame As Game = Nothing
        ' A keyed lookup of an absent ID throws, and the catch turns that into Nothing.
        Try
            lGame = CType(ivGames(CStr(pID)), game)
        Catch ignored As Exception
            lGame = Nothing
        End Try
        getGame = lGame
    End Function

    Public Function getGamesByDivision(ByVal pDivision As Division) As ArrayList

        Dim lGames As New ArrayList
        Dim lG As Game

        For Each lG In ivGames
            If lG.getDivisionID = pDivision.getID Then lGames.Add(lG)
        Next

        getGamesByDivision = sortByID(lGames)

    End Function

    ''' <summary>
    ''' Exchange sort on a copy, so the caller's list is left as it was. Any later item with a
    ''' smaller ID is swapped into position i. Input IDs 5,2,9 swap once at i=0 and come out as
    ''' 2,5,9.
    ''' </summary>
    Private Function sortByID(ByVal pGames As ArrayList) As ArrayList

        Dim i, j As Short
        Dim lG As Game
        Dim lGames As Object

        lGames = New ArrayList(pGames)

            For i = 0 To lGames.Count - 2
                For j = i + 1 To lGames.Count - 1
                    If lGames(i).getID > lGames(j).getID() Then
                        lG = lGames(i)
                        lGames(i) = lGames(j)
                        lGames(j) = lG
                    End If
                Next
            Next

            sortByID = lGames
    End Function

    Public Sub removeGamesByDivision(ByVal pDivision As Division)
        Dim lG, lRemove As Game
        Dim lRemoves As New Collection

        ' Set the time slots for the games to nothing (free up the fields)

        For Each lG In ivGames
            If lG.getDivisionID = pDivision.getID Then
                lRemoves.Add(lG)
            End If
        Next

        For Each lRemove In lRemoves
            lRemove.setTimeSlot(Nothing)
            ivGames.Remove(CStr(lRemove.getID))
        Next
    End Sub

    Public Sub removeGamesByBracket(ByVal pBracket As Bracket)

        Dim lG As Game
        Dim lBN As BracketNode

        ' A Nothing bracket is ignored, and so are nodes that hold no game.
        If pBracket IsNot Nothing Then
            ' Set the time slots for the games to nothing (free up the fields)
            For Each lBN In pBracket.getNodes()
                lG = lBN.getGame()
                If lG IsNot Nothing Then
                    lG.setTimeSlot(Nothing)
                    ivGames.Remove(CStr(lG.getID))
                End If
            Next
        End If

    End Sub

    Public Sub persist(ByVal pOleConnection As OleDbConnection)
        Dim lG As Game
        Dim lCMD As New OleDbCommand
        Dim lHomeTeamID, lAwayTeamID As Short
        Dim lTimeSlotID As Int32

        lCMD.Connection = pOleConnection

        For Each lG In ivGames
            ' CommandText is reset on each pass before the VALUES clause is appended, so the
            ' statement text never grows from game to game.
            lCMD.CommandText = "INSERT INTO GAMES (DivisionID,HomeTeamID,AwayTeamID,HomeScore,AwayScore,TimeSlotID,State,ID)"
            ' A missing time slot or team is stored as 0, and load reads a 0 time slot back as
            ' having no time slot.
            lTimeSlotID = 0 : lHomeTeamID = 0 : lAwayTeamID = 0
            If lG.getTimeSlot Is Nothing = False Then lTimeSlotID = lG.getTimeSlot.getID
            If lG.getHomeTeam Is Nothing = False Then lHomeTeamID = lG.getHomeTeam.getID
            If lG.getAwayTeam Is Nothing = False Then lAwayTeamID = lG.getAwayTeam.getID
            With lCMD
                .CommandText &= " VALUES (?,?,?,?,?,?,?,?)"
                ' OleDb parameters bind by position, so the Add order must match the column list.
                ' Clear drops the previous game's values.
                .Parameters.Clear()
                .Parameters.Add(New OleDbParameter("DivisionID", lG.getDivisionID))
                .Parameters.Add(New OleDbParameter("HomeTeamID", lHomeTeamID))
                .Parameters.Add(New OleDbParameter("AwayTeamID", lAwayTeamID))
                .Parameters.Add(New OleDbParameter("HomeScore", lG.getHomeScore))
                .Parameters.Add(New OleDbParameter("AwayScore", lG.getAwayScore))
                .Parameters.Add(New OleDbParameter("TimeSlotID", lTimeSlotID))
                .Parameters.Add(New OleDbParameter("State", lG.getGameState))
                .Parameters.Add(New OleDbParameter("ID", lG.getID))
                .ExecuteNonQuery()
            End With
        Next

        lCMD.Dispose()

    End Sub

    Public Sub load(ByVal pOleConnection As OleDbConnection)

        Dim lG As Game
        Dim lR As OleDbDataReader
        Dim lCMD As New OleDbCommand
        Dim lTimeSlotID As Int32
        Dim lTS As TimeSlot

        lCMD.Connection = pOleConnection
        lCMD.CommandText = "SELECT * FROM GAMES"
        lR = lCMD.ExecuteReader

        ivGameIDCounter = 0     ' NOTE: this resets GameIDCounter on persist. Be sure to do a factory.initialize before doing anotehr persist, else you can recreate dups
        While lR.Read()
            lG = New Game(CShort(lR("ID")), CShort(lR("DivisionID")))
            ' Only team IDs are kept at this point, and loadStubs later swaps them for Team
            ' objects.
            lG.setHomeTeam_Stub(CShort(lR("HomeTeamID")))
            lG.setAwayTeam_Stub(CShort(lR("AwayTeamID")))
            lTimeSlotID = CInt(lR("TimeSlotID"))
            If lTimeSlotID <> 0 Then
                ' The time slots must already be in the tournament's field collection for this ID
                ' to resolve.
                lTS = ivTournament.getFieldCollection.getTimeSlotByID(CShort(lTimeSlotID))
                lG.setTimeSlot(lTS)
            End If
            lG.setGameState(CShort(lR("State")))
            lG.setHomeScore(CShort(lR("HomeScore")))
            lG.setAwayScore(CShort(lR("AwayScore")))
            ' The counter ends at the largest loaded ID, so later games continue above it. Loaded
            ' IDs 3, 7 and 5 leave it at 7, and the next createGame gives 8.
            If lG.getID > ivGameIDCounter Then ivGameIDCounter = lG.getID
            ivGames.Add(lG, CStr(lG.getID))
        End While
        lR.Close()
        lCMD.Dispose()

    End Sub

    Public Sub loadStubs()

        Dim lG As Game
        Dim lHomeScore, lAwayScore, lGameState As Int16
        Dim lDiv As Division = Nothing
        Dim lTC As TeamCollection

        For Each lG In ivGames
            ' The division is looked up again only when the division ID changes from the previous
            ' game, so games grouped by division need one lookup per group.
            If lDiv Is Nothing OrElse lDiv.getID <> lG.getDivisionID Then lDiv = ivTournament.getDivision(lG.getDivisionID)
            ' Scores and state are captured before the team setters run and written back
            ' afterwards, so the loaded values survive whatever those setters do.
            lHomeScore = lG.getHomeScore
            lAwayScore = lG.getAwayScore
            lGameState = lG.getGameState
            lTC = lDiv.getTeamCollection
            lG.setHomeTeam(lTC.getTeamByID(lG.getHomeTeam_Stub))
            lG.setAwayTeam(lTC.getTeamByID(lG.getAwayTeam_Stub))
            lG.setHomeScore(lHomeScore)
            lG.setAwayScore(lAwayScore)
            lG.setGameState(lGameState)
        Next

    End Sub

End Module

Option Strict Off
Option Explicit On

''' <summary>
''' Keeps the division's pools as its list items and coordinates them with one PoolSettings and
''' an optional Bracket. The settings must be set before seeding, round lookups, ranking or
''' bracket linking, because those read the pool count, rounds, winners and scoring from it.
''' </summary>
Public Class PoolManager
    Inherits CollectionBase

    ''' <summary>
    ''' Supplies the pool count, rounds, pool winners, points per result and tie-breaker style;
    ''' set through setPoolSettings, which also ties it to this division.
    ''' </summary>
    Private ivSettings As PoolSettings
    ''' <summary>
    ''' Bracket linked by setBracket and cleared by removeBracket; the bracket-node methods read
    ''' it directly, so they need setBracket to have run first.
    ''' </summary>
    Private ivBracket As Bracket
    Private ivDivision As Division

    Public Sub New(ByVal pDivision As Division)
        MyBase.New()
        ivDivision = pDivision
    End Sub
    Public Sub addPool(ByVal pPool As Pool)
        ' Appends without checking IDs, so with duplicate IDs getPool(Short) returns the
        ' earliest pool added.
        List.Add(pPool)
    End Sub
    Public Function getDivision() As Division
        Return ivDivision
    End Function
    Public Sub setPoolSettings(ByVal pSettings As PoolSettings)
        ivSettings = pSettings
        ' Giving the settings this manager's division lets them persist under that division
        ' later.
        pSettings.setDivision(ivDivision)
    End Sub
    Public Function getPoolSettings() As PoolSettings
        Return ivSettings
    End Function
    ''' <summary>
    ''' Linear search by pool ID, not by list position; returns Nothing when no pool has that
    ''' ID, so callers that loop 1 to getNumberOfPools expect pools numbered 1 through that
    ''' count.
    ''' </summary>
    Public Function getPool(ByVal pId As Short) As Pool
        Dim i As Short
        Dim wFound As Boolean = False
        Dim wPool As Pool

        While wFound = False And i < List.Count
            wPool = List.Item(i)
            If wPool.ID = pId Then
                wFound = True
            End If
            i = i + 1
        End While
        If wFound = False Then
            wPool = Nothing
        End If
        getPool = wPool
    End Function
    ''' <summary>
    ''' Returns the first pool whose round games collection reports holding the game, or Nothing
    ''' when none does.
    ''' </summary>
    Public Function getPool(ByVal pGame As Game) As Pool
        Dim i As Short
        Dim wFound As Boolean = False
        Dim wPool As Pool

        Dim RoundGCollection As RoundGamesCollection

        While wFound = False And i < List.Count
            wPool = List.Item(i)
            RoundGCollection = wPool.getRoundGamesCollection
            If RoundGCollection.hasGame(pGame) Then wFound = True
            i = i + 1
        End While
        If wFound = False Then
            wPool = Nothing
        End If
        getPool = wPool
    End Function
    ''' <summary>
    ''' Matches the team by ID within each pool's team collection, so a different Team object
    ''' with the same ID still finds its pool.
    ''' </summary>
    Public Function getPool(ByVal pTeam As Team) As Pool
        Dim i As Short
        Dim wFound As Boolean = False
        Dim wPool As Pool

        While wFound = False And i < List.Count
            wPool = List.Item(i)
            If wPool.getTeams.getTeamByID(pTeam.getID()) IsNot Nothing Then
                wFound = True
            End If
            i = i + 1
        End While
        If wFound = False Then
            wPool = Nothing
        End If
        getPool = wPool
    End Function

    ''' <summary>
    ''' Merges the given round from every pool into one new collection, visiting pools by ID
    ''' from 1 to the configured pool count.
    ''' </summary>
    Public Function getRoundGames(ByVal pRound As Short) As RoundGamesCollection
        Dim i As Short
        Dim wPool As Pool
        Dim wGamesCol As New RoundGamesCollection(ivDivision)

        For i = 1 To ivSettings.getNumberOfPools
            wPool = getPool(i)
            ' Only pool-type games of that round are taken from each pool.
            wGamesCol.add(wPool.getRoundGamesCollection.getRoundGames(pRound, ROUND_TYPE.POOL))
        Next

        getRoundGames = wGamesCol
    End Function
    ''' <summary>
    ''' Same walk as getRoundGames, but copies every round of each pool's games.
    ''' </summary>
    Public Function getAllRoundGames() As RoundGamesCollection
        Dim i As Short
        Dim wPool As Pool
        Dim wGamesCol As New RoundGamesCollection(ivDivision)

        For i = 1 To ivSettings.getNumberOfPools
            wPool = getPool(i)
            wGamesCol.add(wPool.getRoundGamesCollection)
        Next

        getAllRoundGames = wGamesCol
    End Function
    ''' <summary>
    ''' True as soon as any pool holds a team; an empty list of pools counts as no teams.
    ''' </summary>
    Public Function hasAssignedTeams() As Boolean
        Return Not (Me.getTeamCount = 0)
    End Function
    Public Function getTeamCount() As Short
        Dim wPool As Pool
        Dim wCount As Short = 0
        For Each wPool In List
            wCount = wCount + wPool.getTeams.Count
        Next
        getTeamCount = wCount
    End Function
    ''' <summary>
    ''' Empties the pools, spreads the teams across them by seed, then builds round 1 games for
    ''' each pool and derives every later round from the one before it. Example with 3 pools and
    ''' 8 teams: seeds 1, 2, 3 go to pools 1, 2, 3; then seeds 8, 7, 6, 5, 4 go to pools 1, 2,
    ''' 3, 1, 2, giving pool 1 seeds 1, 8, 5, pool 2 seeds 2, 7, 4 and pool 3 seeds 3, 6.
    ''' </summary>
    Public Sub seedTeams(ByVal pTeams As TeamCollection)
        clearTeams()
        Dim i As Short
        Dim wCol As RoundGamesCollection
        Dim wGames As RoundGames
        Dim wPoolNum As Short
        Dim wPool As Pool

        'Seed Pools in Sequence Pattern i.e. 1,2,3,3,2,1,1
        'This will help spread apart Bye's
        For i = 1 To ivSettings.getNumberOfPools
            ' One top seed per pool first, so seeds 1 to the pool count each head a different
            ' pool.
            getPool(i).addTeam(pTeams.getTeamBySeed(i))
        Next
        wPoolNum = 1
        ' Counts down from the weakest seed and wraps the pool number back to 1 after the last
        ' pool; when there are no more teams than pools this loop does not run.
        For i = pTeams.Count To ivSettings.getNumberOfPools + 1 Step -1
            getPool(wPoolNum).addTeam(pTeams.getTeamBySeed(i))
            wPoolNum = wPoolNum + 1
            If wPoolNum > ivSettings.getNumberOfPools Then
                wPoolNum = 1
            End If
        Next

        For Each wPool In List
            ' A fresh collection per pool replaces any games left from an earlier seeding.
            wCol = New RoundGamesCollection(ivDivision)
            wCol.add(GameFactory.generateRound1GamesForPool(wPool.getTeams))
            wPool.setRoundGamesCollection(wCol)
        Next

        'Generate Later Round Games for Pools Once Initial Games Are Seeded
        For i = 2 To getPoolSettings.getNumberOfRounds
            For Each wPool In List
                ' Round i is generated from the same pool's round i - 1 pool games, so rounds
                ' must be built in increasing order; with one round configured this loop does
                ' nothing.
                wGames = GameFactory.generateLaterRoundGamesForPool(wPool.getRoundGamesCollection.getRoundGames(i - 1, ROUND_TYPE.POOL), i, ivDivision)
                wPool.getRoundGamesCollection.add(wGames)
            Next
        Next
    End Sub
    Public Sub clearTeams()
        Dim wPool As Pool

        ' Each pool clears its own teams; the pools themselves stay in the list.
        For Each wPool In List
            wPool.clearTeams()
        Next
    End Sub
    ''' <summary>
    ''' Links the bracket both ways, records which pool and pool rank feeds each bracket slot,
    ''' then, unless the bracket came from saved data, repeatedly swaps slots between pools to
    ''' even out where each pool's qualifiers land across the top and bottom halves.
    ''' </summary>
    Public Sub setBracket(ByVal pBracket As Bracket, Optional ByVal pFromFile As Boolean = False)
        ivBracket = pBracket
        pBracket.setPools(Me)

        Dim i As Short
        Dim wBalanced As Boolean
        Dim wBalanceCount As Short
        Dim wPoolBalance As PoolToBracketSeedBalance
        Dim wBalanceCol As Collection
        Dim wSeedSwapCanidates As Collection
        Dim wSwapCanidate As PoolToBracketSeedBalance

        ' Node ties must be in place before balancing, since getPoolBalanceCollection reads
        ' each node's previous pools.
        For Each wPool As Pool In List
            doBracketNodeTies(wPool)
        Next

        'Check Pool Balance
        If Not pFromFile AndAlso (ivSettings.getNumberOfPools > 1 And ivSettings.getNumberOfPoolWinners > 1) Then
            ' Balancing runs only for freshly built brackets with several pools each sending
            ' several winners; loaded brackets keep their stored slots. Each pass recomputes
            ' the balances because the previous swap changed the nodes.
            wBalanceCount = 1
            Do
                wBalanceCol = getPoolBalanceCollection(pBracket)
                wBalanced = True
                i = 1
                ' Stops at the first unbalanced pool, leaving it in wPoolBalance as the pool
                ' to fix this pass.
                While i <= wBalanceCol.Count And wBalanced
                    wPoolBalance = wBalanceCol.Item(i)
                    If Not wPoolBalance.isBalanced Then wBalanced = False
                    i = i + 1
                End While

                If Not wBalanced Then
                    wSeedSwapCanidates = New Collection
                    ' Swap partners must be other pools leaning the opposite way: a top-heavy
                    ' pool looks for bottom-heavy ones and the reverse.
                    If wPoolBalance.isTopHeavy Then
                        For Each wSwapCanidate In wBalanceCol
                            If wSwapCanidate.getPool.ID <> wPoolBalance.getPool.ID AndAlso wSwapCanidate.isBottomHeavy Then
                                wSeedSwapCanidates.Add(wSwapCanidate)
                            End If
                        Next
                    Else
                        For Each wSwapCanidate In wBalanceCol
                            If wSwapCanidate.getPool.ID <> wPoolBalance.getPool.ID AndAlso wSwapCanidate.isTopHeavy Then
                                wSeedSwapCanidates.Add(wSwapCanidate)
                            End If
                        Next
                    End If
                    If wSeedSwapCanidates.Count > 0 Then
                        doPoolSeedSwap(wPoolBalance, wSeedSwapCanidates)
                    Else
                        ' With no pool to swap with, the pass ends as if balanced so the loop
                        ' exits.
                        wBalanced = True
                    End If
                End If
                ' Caps the passes at the winner count halved and rounded up, one swap at most
                ' per pass. With 4 pool winners the limit is 2: after pass one the count is 2,
                ' not above 2, and after pass two it is 3, which ends the loop.
                wBalanceCount = wBalanceCount + 1
            Loop Until wBalanced Or wBalanceCount > Math.Ceiling(ivSettings.getNumberOfPoolWinners / 2)
        End If
    End Sub
    ''' <summary>
    ''' Chooses one slot of the unbalanced pool and one slot of a candidate pool whose seeds are
    ''' closest together, then exchanges seed number, feeding pool and pool rank between the two
    ''' slots. Despite the Max names, the kept pair has the smallest seed difference; the first
    ''' pair starts the comparison and a later pair replaces it only when strictly closer, so
    ''' ties keep the earliest pair.
    ''' </summary>
    Private Sub doPoolSeedSwap(ByVal pPB As PoolToBracketSeedBalance, ByVal pCanidates As Collection)
        Dim wCanidatePoolPosition As PoolToBracketPositionIndicator
        Dim wNeighborPoolPosition As PoolToBracketPositionIndicator
        Dim wMaxPoolPosition As PoolToBracketPositionIndicator = Nothing
        Dim wMaxCanidatePosition As PoolToBracketPositionIndicator = Nothing
        Dim wCanidate As PoolToBracketSeedBalance
        Dim wTransPool As Pool
        Dim wTransRank As Short
        Dim wTransSeed As Short

        ' A top-heavy pool offers its top-half slots; each is matched against every
        ' candidate's closest slot by seed.
        If pPB.isTopHeavy Then
            For Each wCanidate In pCanidates
                For Each wNeighborPoolPosition In pPB.getTopBracketPositions
                    wCanidatePoolPosition = wCanidate.getClosestPositionBySeed(False, wNeighborPoolPosition.seed)
                    If wMaxPoolPosition Is Nothing Or wMaxCanidatePosition Is Nothing Then
                        wMaxPoolPosition = wNeighborPoolPosition
                        wMaxCanidatePosition = wCanidatePoolPosition
                    ElseIf Math.Abs(wMaxPoolPosition.seed - wMaxCanidatePosition.seed) > _
                    Math.Abs(wNeighborPoolPosition.seed - wCanidatePoolPosition.seed) Then
                        wMaxPoolPosition = wNeighborPoolPosition
                        wMaxCanidatePosition = wCanidatePoolPosition
                    End If
                Next
            Next
        Else
            ' Mirror of the branch above, offering the pool's bottom-half slots.
            For Each wCanidate In pCanidates
                For Each wNeighborPoolPosition In pPB.getBottomBracketPositions
                    wCanidatePoolPosition = wCanidate.getClosestPositionBySeed(True, wNeighborPoolPosition.seed)
                    If wMaxPoolPosition Is Nothing Or wMaxCanidatePosition Is Nothing Then
                        wMaxPoolPosition = wNeighborPoolPosition
                        wMaxCanidatePosition = wCanidatePoolPosition
                    ElseIf Math.Abs(wMaxPoolPosition.seed - wMaxCanidatePosition.seed) > _
                    Math.Abs(wNeighborPoolPosition.seed - wCanidatePoolPosition.seed) Then
                        wMaxPoolPosition = wNeighborPoolPosition
                        wMaxCanidatePosition = wCanidatePoolPosition
                    End If
                Next
            Next
        End If

        'Swap Node Positions
        If wMaxCanidatePosition IsNot Nothing Then
            ' The candidate slot's seed, pool and rank are saved first because the candidate
            ' node is overwritten before those values are written into the pool's slot.
            If wMaxCanidatePosition.isTopOfNode Then
                wTransSeed = wMaxCanidatePosition.BracketNode.getTopSeedNum
                wTransPool = wMaxCanidatePosition.BracketNode.getPreviousTopPool
                wTransRank = wMaxCanidatePosition.BracketNode.getPreviousTopPoolRank
                ' Four cases cover whether each slot is the top or bottom side of its node, so
                ' the matching setters are used on each node.
                If wMaxPoolPosition.isTopOfNode Then
                    wMaxCanidatePosition.BracketNode.setTopSeedNum(wMaxPoolPosition.seed)
                    wMaxCanidatePosition.BracketNode.setPreviousTopPool(wMaxPoolPosition.BracketNode.getPreviousTopPool)
                    wMaxCanidatePosition.BracketNode.setPreviousTopPoolRank(wMaxPoolPosition.BracketNode.getPreviousTopPoolRank)
                    wMaxPoolPosition.BracketNode.setTopSeedNum(wTransSeed)
                    wMaxPoolPosition.BracketNode.setPreviousTopPool(wTransPool)
                    wMaxPoolPosition.BracketNode.setPreviousTopPoolRank(wTransRank)
                Else
                    ' The pool's slot is the bottom side here, so its values come from the
                    ' bottom getters while the candidate's top side is written.
                    wMaxCanidatePosition.BracketNode.setTopSeedNum(wMaxPoolPosition.seed)
                    wMaxCanidatePosition.BracketNode.setPreviousTopPool(wMaxPoolPosition.BracketNode.getPreviousBottomPool)
                    wMaxCanidatePosition.BracketNode.setPreviousTopPoolRank(wMaxPoolPosition.BracketNode.getPreviousBottomPoolRank)
                    wMaxPoolPosition.BracketNode.setBottomSeedNum(wTransSeed)
                    wMaxPoolPosition.BracketNode.setPreviousBottomPool(wTransPool)
                    wMaxPoolPosition.BracketNode.setPreviousBottomPoolRank(wTransRank)
                End If
            Else
                ' Same exchange as above, starting from the candidate's bottom side.
                wTransSeed = wMaxCanidatePosition.BracketNode.getBottomSeedNum
                wTransPool = wMaxCanidatePosition.BracketNode.getPreviousBottomPool
                wTransRank = wMaxCanidatePosition.BracketNode.getPreviousBottomPoolRank
                If wMaxPoolPosition.isTopOfNode Then
                    wMaxCanidatePosition.BracketNode.setBottomSeedNum(wMaxPoolPosition.seed)
                    wMaxCanidatePosition.BracketNode.setPreviousBottomPool(wMaxPoolPosition.BracketNode.getPreviousTopPool)
                    wMaxCanidatePosition.BracketNode.setPreviousBottomPoolRank(wMaxPoolPosition.BracketNode.getPreviousTopPoolRank)
                    wMaxPoolPosition.BracketNode.setTopSeedNum(wTransSeed)
                    wMaxPoolPosition.BracketNode.setPreviousTopPool(wTransPool)
                    wMaxPoolPosition.BracketNode.setPreviousTopPoolRank(wTransRank)
                Else
                    wMaxCanidatePosition.BracketNode.setBottomSeedNum(wMaxPoolPosition.seed)
                    wMaxCanidatePosition.BracketNode.setPreviousBottomPool(wMaxPoolPosition.BracketNode.getPreviousBottomPool)
                    wMaxCanidatePosition.BracketNode.setPreviousBottomPoolRank(wMaxPoolPosition.BracketNode.getPreviousBottomPoolRank)
                    wMaxPoolPosition.BracketNode.setBottomSeedNum(wTransSeed)
                    wMaxPoolPosition.BracketNode.setPreviousBottomPool(wTransPool)
                    wMaxPoolPosition.BracketNode.setPreviousBottomPoolRank(wTransRank)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds one balance record per pool by walking every seed number of the bracket. The slot
    ''' for seed i on a regular node is credited to this pool when i is the node's top seed and
    ''' the top pool is this pool, or i is its other seed and the bottom pool is this pool. A
    ''' node with a side lacking a pool counts as a BYE for the pool on its filled side.
    ''' </summary>
    Private Function getPoolBalanceCollection(ByVal pBracket As Bracket) As Collection
        Dim wBalanceCol As New Collection
        Dim i As Short
        Dim wNode As BracketNode
        Dim wPosIndicator As PoolToBracketPositionIndicator

        For Each wPool As Pool In List
            Dim wPoolBal As New PoolToBracketSeedBalance(wPool, ivSettings.getNumberOfPoolWinners)
            wBalanceCol.Add(wPoolBal)
            ' Each node is reached once per seed it carries, and each visit records only the
            ' side matching seed i, so every slot yields at most one indicator.
            For i = 1 To pBracket.getSize
                wNode = pBracket.getNodeBySeedNum(i)
                ' Both sides must name a pool for a regular node. A regular node is in the top
                ' half when twice its sequence id is at most half the bracket size; with size
                ' 16, sequence ids 1 to 4 are top half.
                If Not (wNode.getPreviousBottomPool Is Nothing Or wNode.getPreviousTopPool Is Nothing) Then
                    'Regular Bracket Node
                    If (wNode.getSequenceId * 2) <= ivBracket.getSize / 2 Then
                        'Top Half of Bracket

                        'Top Bracket Position
                        If (wNode.getPreviousTopPool.ID = wPool.ID And wNode.getTopSeedNum = i) Or _
                            (wNode.getPreviousBottomPool.ID = wPool.ID And Not wNode.getTopSeedNum = i) Then
                            ' Indicator for a top-half slot; isTopOfNode records which side of
                            ' the node the seed sits on, which doPoolSeedSwap uses to pick its
                            ' setters.
                            wPosIndicator = New PoolToBracketPositionIndicator
                            wPosIndicator.BracketNode = wNode
                            wPosIndicator.isTopOfBracket = True
                            wPosIndicator.isTopOfNode = (wNode.getTopSeedNum = i)
                            wPoolBal.addPositionIndicator(wPosIndicator)
                        End If
                    Else
                        'Bottom Bracket Position
                        If (wNode.getPreviousTopPool.ID = wPool.ID And wNode.getTopSeedNum = i) Or _
                            (wNode.getPreviousBottomPool.ID = wPool.ID And Not wNode.getTopSeedNum = i) Then
                            ' Same as above for a bottom-half slot.
                            wPosIndicator = New PoolToBracketPositionIndicator
                            wPosIndicator.BracketNode = wNode
                            wPosIndicator.isTopOfBracket = False
                            wPosIndicator.isTopOfNode = (wNode.getTopSeedNum = i)
                            wPoolBal.addPositionIndicator(wPosIndicator)
                        End If
                    End If
                Else
                    'BYE NODE
                    If wNode.getTopSeedNum = i AndAlso Not wNode.getPreviousTopPool Is Nothing _
                    AndAlso wNode.getPreviousTopPool.ID = wPool.ID Then
                        ' A BYE credits only the pool on the side that carries seed i and has
                        ' a pool set.
                        wPoolBal.incrementTopBYECount()
                    ElseIf wNode.getBottomSeedNum = i AndAlso Not wNode.getPreviousBottomPool Is Nothing _
                    AndAlso wNode.getPreviousBottomPool.ID = wPool.ID Then
                        wPoolBal.incrementBottomBYECount()
                    End If
                End If
            Next
        Next
        getPoolBalanceCollection = wBalanceCol
    End Function

    ''' <summary>
    ''' Only drops this manager's reference; this method leaves the pool ties on the nodes
    ''' untouched.
    ''' </summary>
    Public Sub removeBracket()
        ivBracket = Nothing
    End Sub
    ''' <summary>
    ''' Maps a team's finishing rank within a pool to a bracket seed: ranks up to the
    ''' pool-winner count get the pool's rank plus one full row of pools per rank step, others
    ''' get 0. Example with 4 pools: the team ranked 2nd in the pool with pool rank 3 gets 3 +
    ''' (2 - 1) * 4 = 7, so seeds 1 to 4 are the four pool winners.
    ''' </summary>
    Public Function getRelativeBracketSeed(ByVal wPool As Pool, ByVal pTeamPoolRank As Short) As Short
        Dim wTempPosition As Short
        Dim wReturnPosition As Short
        wReturnPosition = 0
        If pTeamPoolRank <= ivSettings.getNumberOfPoolWinners Then
            wTempPosition = wPool.getPoolRank
            wTempPosition = wTempPosition + ((pTeamPoolRank - 1) * ivSettings.getNumberOfPools)
            wReturnPosition = wTempPosition
        End If
        getRelativeBracketSeed = wReturnPosition
    End Function
    ''' <summary>
    ''' For each winner rank the pool actually fills, marks the node holding that seed with this
    ''' pool and rank on the side where the seed sits. A pool with fewer teams than winners
    ''' leaves those sides without a pool, which getPoolBalanceCollection then counts as BYE
    ''' slots.
    ''' </summary>
    Private Sub doBracketNodeTies(ByVal pPool As Pool)
        Dim i As Short
        Dim wBracketPosition As Short

        Dim wBracketNode As BracketNode
        For i = 1 To getPoolSettings.getNumberOfPoolWinners
            If pPool.getTeams.Count >= i Then
                wBracketPosition = getRelativeBracketSeed(pPool, i)
                wBracketNode = ivBracket.getNodeBySeedNum(wBracketPosition)
                If wBracketNode.getTopSeedNum = wBracketPosition Then
                    wBracketNode.setPreviousTopPool(pPool)
                    wBracketNode.setPreviousTopPoolRank(i)
                Else
                    wBracketNode.setPreviousBottomPool(pPool)
                    wBracketNode.setPreviousBottomPoolRank(i)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the bracket node for each winner rank of the pool, or an empty collection when
    ''' the division has no bracket. Unlike doBracketNodeTies it does not skip ranks beyond the
    ''' pool's team count.
    ''' </summary>
    Public Function getBracketNodeTies(ByVal pPool As Pool) As Collection
        Dim wReturnCollection As New Collection
        Dim wBracketPosition As Short
        Dim i As Short

        If ivDivision.hasBracket Then
            For i = 1 To getPoolSettings.getNumberOfPoolWinners
                wBracketPosition = getRelativeBracketSeed(pPool, i)
                wReturnCollection.Add(ivBracket.getNodeBySeedNum(wBracketPosition))
            Next
        End If

        getBracketNodeTies = wReturnCollection
    End Function

    ''' <summary>
    ''' Saves every pool and then the settings on the caller's open connection, each tagged with
    ''' this division.
    ''' </summary>
    Public Sub persist(ByVal pOleConnection As OleDb.OleDbConnection)

        For Each wPool As Pool In List
            wPool.persist(pOleConnection, ivDivision)
        Next

        getPoolSettings.persist(pOleConnection, ivDivision)

    End Sub
    ''' <summary>
    ''' Adds one pool per distinct pool ID found in the division's pool games, then lets each
    ''' pool load its own data. A pool with no rows in POOLGAMES is not created, and pools
    ''' already in the list are kept.
    ''' </summary>
    Public Sub load(ByVal pOleConnection As OleDb.OleDbConnection)

        Dim pOleCommand As New OleDb.OleDbCommand
        pOleCommand.Connection = pOleConnection
        pOleCommand.CommandText = "SELECT DISTINCT PoolID FROM POOLGAMES WHERE DivisionID = ?"
        ' OleDb binds parameters by position to the ? markers, so the name given here is only
        ' a label.
        pOleCommand.Parameters.Add("@DivisionID", OleDb.OleDbType.Integer).Value = CInt(ivDivision.getID)

        Dim wPool As Pool
        Dim pOleDataReader As OleDb.OleDbDataReader = pOleCommand.ExecuteReader()
        While pOleDataReader.Read()
            'Assign Pool
            wPool = New Pool(pOleDataReader("PoolID"), ivDivision)
            addPool(wPool)
        End While
        ' The reader is closed before the pools load because an OleDb connection cannot run
        ' other commands while a data reader is open on it.
        pOleDataReader.Close()

        For Each wPool In List
            wPool.load(pOleConnection)
        Next

        pOleCommand.Dispose()

    End Sub

    ''' <summary>
    ''' Tallies each pool's results, ranks its teams, gives each a bracket seed from its rank,
    ''' and returns all pools' results in one list ordered by bracket seed, with teams that do
    ''' not advance (seed 0) after every seeded team.
    ''' </summary>
    Public Function getPoolSeedResults() As ArrayList
        Dim wReturnArray As New ArrayList

        Dim q As Short
        Dim w As Short
        Dim wSeedResults As Hashtable
        Dim wPoolSR As PoolSeedResult
        Dim wComp As PoolSeedResult
        Dim wRankedArray As ArrayList

        Dim wRoundGames As RoundGamesCollection
        Dim wGames As Game
        Dim wTeam As Team
        Dim wPool As Pool
        For Each wPool In List
            'Init Hash of Seed Results
            wSeedResults = New Hashtable
            For Each wTeam In wPool.getTeams
                ' One result per team keyed by team ID; two teams with the same ID in a pool
                ' would make Hashtable.Add throw.
                wSeedResults.Add(wTeam.getID, New PoolSeedResult(wTeam, wPool))
            Next

            wRoundGames = wPool.getRoundGamesCollection
            For w = 1 To wRoundGames.getHighestRound
                For Each wGames In wRoundGames.getRoundGames(w, ROUND_TYPE.POOL)
                    ' Only HomeWon, AwayWon and Played count; games in any other state add
                    ' nothing to wins, losses, ties or points.
                    If wGames.getGameState = GAME_STATE.HOME_WIN Then
                        'Home Team Won
                        wPoolSR = wSeedResults.Item(wGames.getHomeTeam.getID)
                        ' Winner and loser both add the game's scores to their scored and
                        ' allowed totals, from their own side of the game.
                        With wPoolSR
                            .Wins = .Wins + 1
                            .AllowedPoints = .AllowedPoints + wGames.getAwayScore
                            .ScoredPoints = .ScoredPoints + wGames.getHomeScore
                        End With

                        wPoolSR = wSeedResults.Item(wGames.getAwayTeam.getID)
                        With wPoolSR
                            .Losses = .Losses + 1
                            .AllowedPoints = .AllowedPoints + wGames.getHomeScore
                            .ScoredPoints = .ScoredPoints + wGames.getAwayScore
                        End With

                    ElseIf wGames.getGameState = GAME_STATE.AWAY_WIN Then
                        'Away Team Won
                        wPoolSR = wSeedResults.Item(wGames.getAwayTeam.getID)
                        With wPoolSR
                            .Wins = .Wins + 1
                            .AllowedPoints = .AllowedPoints + wGames.getHomeScore
                            .ScoredPoints = .ScoredPoints + wGames.getAwayScore
                        End With

                        wPoolSR = wSeedResults.Item(wGames.getHomeTeam.getID)
                        With wPoolSR
                            .Losses = .Losses + 1
                            .AllowedPoints = .AllowedPoints + wGames.getAwayScore
                            .ScoredPoints = .ScoredPoints + wGames.getHomeScore
                        End With

                    ElseIf wGames.getGameState = GAME_STATE.TIE Then
                        '2 Teams Tied
                        wPoolSR = wSeedResults.Item(wGames.getHomeTeam.getID)
                        ' A Played game with no winner counts as a tie for both teams.
                        With wPoolSR
                            .AllowedPoints = .AllowedPoints + wGames.getAwayScore
                            .ScoredPoints = .ScoredPoints + wGames.getHomeScore
                            .Ties = .Ties + 1
                        End With

                        wPoolSR = wSeedResults.Item(wGames.getAwayTeam.getID)
                        With wPoolSR
                            .AllowedPoints = .AllowedPoints + wGames.getHomeScore
                            .ScoredPoints = .ScoredPoints + wGames.getAwayScore
                            .Ties = .Ties + 1
                        End With
                    End If
                Next
            Next

            ' Calc Ranking Points For Each PoolSeedResult
            For Each wPoolSR In wSeedResults.Values
                ' Example with PointsForWin 3, PointsForLoss 0 and PointsForTie 1: a team with
                ' 2 wins, 1 loss and 1 tie gets 2*3 + 1*0 + 1*1 = 7.
                wPoolSR.RankingPoints = (wPoolSR.Wins * ivSettings.PointsForWin) + _
                                        (wPoolSR.Losses * ivSettings.PointsForLoss) + _
                                        (wPoolSR.Ties * ivSettings.PointsForTie)
            Next

            'Calc Head2Head
            For Each wPoolSR In wSeedResults.Values
                ' Compares every ordered pair of teams level on ranking points and reads the
                ' games they played against each other. Each Head2Head entry is keyed by the
                ' ID of a level team that this result's team beat; a win adds that key for the
                ' winner and removes the loser's entry for the winner, so the Head2Head count
                ' is the number of level rivals beaten head to head.
                For Each wComp In wSeedResults.Values
                    'Check to be sure Rank Pts equal & Dont try to compare to self
                    If Not wPoolSR.Team.getID = wComp.Team.getID AndAlso wPoolSR.RankingPoints = wComp.RankingPoints Then
                        'Check Head-2-Head to see if It was determinative
                        wRoundGames = wPool.getRoundGamesCollection.getGamesByAssignedTeam(wPoolSR.Team, ROUND_TYPE.POOL)
                        wRoundGames = wRoundGames.getGamesByAssignedTeam(wComp.Team, ROUND_TYPE.POOL)
                        For Each wGames In wRoundGames.getAllGames
                            'Establish which team Position(Home/Away) our pool team is currently in And determine result
                            If wGames.getHomeTeam.getID = wPoolSR.Team.getID Then
                                If wGames.getGameState = GAME_STATE.HOME_WIN Then
                                    ' Each pair is visited in both orders, so the Is Nothing
                                    ' check keeps Add from being called twice for the same
                                    ' key.
                                    If wPoolSR.Head2Head(wGames.getAwayTeam.getID) Is Nothing Then
                                        wPoolSR.Head2Head.Add(wGames.getAwayTeam.getID, wGames.getAwayTeam)
                                    End If
                                    If Not wComp.Head2Head(wGames.getHomeTeam.getID) Is Nothing Then
                                        wComp.Head2Head.Remove(wGames.getHomeTeam.getID)
                                    End If
                                ElseIf wGames.getGameState = GAME_STATE.AWAY_WIN Then
                                    If wComp.Head2Head(wGames.getHomeTeam.getID) Is Nothing Then
                                        wComp.Head2Head.Add(wGames.getHomeTeam.getID, wGames.getHomeTeam)
                                    End If
                                    If Not wPoolSR.Head2Head(wGames.getAwayTeam.getID) Is Nothing Then
                                        wPoolSR.Head2Head.Remove(wGames.getAwayTeam.getID)
                                    End If
                                End If
                            Else
                                If wGames.getGameState = GAME_STATE.HOME_WIN Then
                                    If wComp.Head2Head(wGames.getAwayTeam.getID) Is Nothing Then
                                        wComp.Head2Head.Add(wGames.getAwayTeam.getID, wGames.getAwayTeam)
                                    End If
                                    If Not wPoolSR.Head2Head(wGames.getHomeTeam.getID) Is Nothing Then
                                        wPoolSR.Head2Head.Remove(wGames.getHomeTeam.getID)
                                    End If
                                ElseIf wGames.getGameState = GAME_STATE.AWAY_WIN Then
                                    If wPoolSR.Head2Head(wGames.getHomeTeam.getID) Is Nothing Then
                                        wPoolSR.Head2Head.Add(wGames.getHomeTeam.getID, wGames.getHomeTeam)
                                    End If
                                    If Not wComp.Head2Head(wGames.getAwayTeam.getID) Is Nothing Then
                                        wComp.Head2Head.Remove(wGames.getAwayTeam.getID)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next

            'Start to Rank the Results - Unordered
            wRankedArray = New ArrayList
            ' Insertion keeps wRankedArray ordered best first, so position w - 1 holds the
            ' team ranked w in its pool.
            For Each wPoolSR In wSeedResults.Values
                insertIntoPoolResults(wPoolSR, wRankedArray)
            Next

            'Set Bracket Seed
            For w = 1 To wRankedArray.Count
                wPoolSR = wRankedArray.Item(w - 1)
                ' Ranks beyond the pool-winner count get BracketSeed 0.
                wPoolSR.BracketSeed = getRelativeBracketSeed(wPool, w)
                wReturnArray.Add(wPoolSR)
            Next
        Next

        'Shift Unordered PoolResults Ordering & Ranks
        For w = 0 To wReturnArray.Count - 2
            ' Exchange sort over all pools' results by ranking points, highest first.
            For q = w + 1 To wReturnArray.Count - 1
                wPoolSR = wReturnArray.Item(w)
                wComp = wReturnArray.Item(q)
                If wPoolSR.RankingPoints < wComp.RankingPoints Then
                    wReturnArray.Item(q) = wPoolSR
                    wReturnArray.Item(w) = wComp
                End If
            Next
        Next
        For w = 0 To wReturnArray.Count - 2
            ' Second pass lifts an entry with more Head2Head wins above one with equal ranking
            ' points.
            For q = w + 1 To wReturnArray.Count - 1
                wPoolSR = wReturnArray.Item(w)
                wComp = wReturnArray.Item(q)
                If wPoolSR.RankingPoints = wComp.RankingPoints AndAlso wPoolSR.Head2Head.Keys.Count < wComp.Head2Head.Keys.Count Then
                    wReturnArray.Item(q) = wPoolSR
                    wReturnArray.Item(w) = wComp
                End If
            Next
        Next
        For w = 0 To wReturnArray.Count - 2
            ' Final pass orders by bracket seed ascending; an entry moves ahead only when it
            ' has a nonzero seed and the current one is larger or 0, so seeded teams come
            ' first in seed order and unseeded ones follow.
            For q = w + 1 To wReturnArray.Count - 1
                wPoolSR = wReturnArray.Item(w)
                wComp = wReturnArray.Item(q)
                If wComp.BracketSeed <> 0 AndAlso (wPoolSR.BracketSeed > wComp.BracketSeed Or wPoolSR.BracketSeed = 0) Then
                    wReturnArray.Item(q) = wPoolSR
                    wReturnArray.Item(w) = wComp
                End If
            Next
        Next
        Return wReturnArray
    End Function
    ''' <summary>
    ''' Inserts a result into a best-first list: more ranking points first, then more Head2Head
    ''' wins, then the tie-breaker style. MOST_POINTS_FOR prefers more points scored and then
    ''' fewer allowed; any other style prefers fewer allowed and then more scored. A result
    ''' equal on everything goes after those already there.
    ''' </summary>
    Private Sub insertIntoPoolResults(ByVal pPSR As PoolSeedResult, ByVal pArray As ArrayList)
        Dim visited As Boolean = False
        Dim i As Short = 0
        Dim x As Short
        Dim wPoolSR As PoolSeedResult = Nothing
        Dim wTemp As PoolSeedResult
        ' Stops at the first entry the new result beats; wPoolSR is left holding that entry.
        While i < pArray.Count And visited = False
            wPoolSR = pArray.Item(i)
            If pPSR.RankingPoints > wPoolSR.RankingPoints Then
                visited = True
            ElseIf pPSR.RankingPoints = wPoolSR.RankingPoints Then
                If pPSR.Head2Head.Keys.Count > wPoolSR.Head2Head.Keys.Count Then
                    visited = True
                ElseIf pPSR.Head2Head.Keys.Count = wPoolSR.Head2Head.Keys.Count Then
                    'Use TieBreakerStyle to Determine winner
                    If ivSettings.getTieBreakerStyle = TIEBREAKER_TYPE.MOST_POINTS_FOR Then
                        If pPSR.ScoredPoints > wPoolSR.ScoredPoints Then
                            visited = True
                        ElseIf pPSR.ScoredPoints = wPoolSR.ScoredPoints Then
                            If pPSR.AllowedPoints < wPoolSR.AllowedPoints Then
                                visited = True
                            End If
                        End If
                    Else
                        If pPSR.AllowedPoints < wPoolSR.AllowedPoints Then
                            visited = True
                        ElseIf pPSR.AllowedPoints = wPoolSR.AllowedPoints Then
                            If pPSR.ScoredPoints > wPoolSR.ScoredPoints Then
                                visited = True
                            End If
                        End If
                    End If
                End If
            End If
            If Not visited Then
                i = i + 1
            End If
        End While
        If visited Then
            ' Puts the new result at i and ripples each displaced entry one place right,
            ' appending the last. Example: inserting C before A in [A, B] gives [C, A, B]: C
            ' replaces A, A replaces B, and B is appended.
            pArray.Item(i) = pPSR
            For x = i + 1 To pArray.Count - 1
                wTemp = pArray.Item(x)
                pArray.Item(x) = wPoolSR
                wPoolSR = wTemp
            Next
            pArray.Add(wPoolSR)
        Else
            ' A result that beats no entry, including into an empty list, is appended at the
            ' end.
            pArray.Add(pPSR)
        End If
    End Sub
End Class

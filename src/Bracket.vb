Option Strict Off
Option Explicit On

''' <summary>
''' Holds the nodes of an elimination bracket across one or more levels, where level 1 is the
''' winners bracket and higher levels are consolation brackets. It places seeded teams into
''' first-round games, moves winners and losers along each node's winner and loser links as results
''' arrive, and writes or reads the whole structure through OLE DB. Every method that changes nodes,
''' rounds or teams clears ivPerformanceCache so that later lookups rebuild from ivNodes.
''' </summary>
Public Class Bracket
    ''' <summary>
    ''' Highest round number in the bracket; addNewHeadNode sets it from the head node's round and
    ''' replaceHeadNode only raises it, while setPools shifts node rounds without changing it.
    ''' </summary>
    Private ivRounds As Short
    Private ivSize As Short
    ''' <summary>
    ''' Every node on every level, in a 1-based Collection; eraseLevel removes entries by index and
    ''' fillNodesWithGames expects sequence ids 1 through Count.
    ''' </summary>
    Private ivNodes As New Collection 'of BracketNode
    Private ivSeedType As SEED_TYPE
    Private ivBracketType As BRACKET_TYPE
    ''' <summary>
    ''' One head node per level, keyed by Str(levelId); Str puts a leading space before positive
    ''' numbers (level 1 gives " 1"), so every add, remove and lookup must build the key the same
    ''' way.
    ''' </summary>
    Private ivHeadNodes As New Collection 'of BracketNode
    Private ivNumLevels As Short
    ''' <summary>
    ''' True while node rounds are shifted past the pool rounds; the round-range methods and
    ''' seedTeam then start at pool rounds + 1 instead of 1.
    ''' </summary>
    Private ivFromPool As Boolean
    Private ivPoolManager As PoolManager
    Private ivDivision As Division
    Private ivHasTeamsAssigned As Boolean = False
    Private ivDrawHomeOnTop As Boolean = False
    ''' <summary>
    ''' Lazily filled lookups: node lists per level and round, game lists, game-to-node,
    ''' sequence-to-node, seed-to-node and play-time flags; these stay valid only until the next
    ''' clear().
    ''' </summary>
    Private ivPerformanceCache As New BracketPerformanceCache
    ''' <summary>
    ''' Cached RoundGames objects are built with the division, so changing it drops them.
    ''' </summary>
    Public Sub setDivision(ByVal pDivision As Division)
        ivDivision = pDivision
        ivPerformanceCache.clear()
    End Sub
    Public Function getDivision() As Division
        Return ivDivision
    End Function

    Public Function drawHomeOnTop() As Boolean
        Return ivDrawHomeOnTop
    End Function
    ''' <summary>
    ''' Reseeds the home/away advantage for the new drawing order, then places the division's teams
    ''' again if they were already assigned; the cache is cleared first so that seeding reads fresh
    ''' node lists.
    ''' </summary>
    Public Sub changeAppearance(ByVal pDrawHomeOnTop As Boolean)
        ivDrawHomeOnTop = pDrawHomeOnTop
        BracketSeeder.seedAdvantage(Me)
        ivPerformanceCache.clear()
        If ivDivision.getBracket.hasAssignedTeams Then
            ivDivision.getBracket.seedTeams(ivDivision.getTeamCollection)
        End If
    End Sub
    ''' <summary>
    ''' Gives every node a new game from GameFactory, looking nodes up by sequence ids 1 through the
    ''' node count as addNewHeadNode numbers them. The cache is cleared afterwards because cached
    ''' RoundGames still hold the old games.
    ''' </summary>
    Public Sub fillNodesWithGames()
        Dim lSeqId As Short
        Dim x As Short
        Dim lNode As BracketNode
        For lSeqId = 1 To ivNodes.Count
            lNode = getNodeBySeqID(lSeqId)
            lNode.setGame(GameFactory.createGame(ivDivision))
        Next
        ivPerformanceCache.clear()
    End Sub
    ''' <summary>
    ''' Appends the node under the next sequence id and swaps it in as the head of its level.
    ''' Collection.Remove raises an error if no head is already stored for that level, so this needs
    ''' an existing head.
    ''' </summary>
    Public Sub replaceHeadNode(ByVal pNode As BracketNode)
        ivNodes.Add(pNode)
        pNode.setSequenceID(ivNodes.Count)
        If pNode.getRound > ivRounds Then
            ivRounds = pNode.getRound
        End If
        ivHeadNodes.Remove(Str(pNode.getLevelId))
        ivHeadNodes.Add(pNode, Str(pNode.getLevelId))
        ivPerformanceCache.clear()
    End Sub
    ''' <summary>
    ''' Registers a level's head node and pulls in every node reachable from it on the same level.
    ''' For multi-level brackets it then realigns rounds across levels and renumbers every sequence
    ''' id, so all levels share one round numbering and one id order.
    ''' </summary>
    Public Sub addNewHeadNode(ByVal pNode As BracketNode)
        Dim lLevel As Short
        Dim lRound As Short
        Dim lNodes As ArrayList
        Dim lRoundCount, x As Short
        Dim lSeqId As Short
        Dim lBracketNode As BracketNode

        ivPerformanceCache.clear()
        ivHeadNodes.Add(pNode, Str(pNode.getLevelId))
        ' The newest head node's round becomes the bracket's round count, even if an earlier level
        ' had more rounds.
        ivRounds = pNode.getRound
        ' The key string is passed where a Short is expected; with Option Strict Off it converts
        ' back to the level number that recursiveNodeAdd compares against.
        recursiveNodeAdd(pNode, Str(pNode.getLevelId))

        If pNode.getLevelId > ivNumLevels Then
            ivNumLevels = pNode.getLevelId
        End If

        Dim lNode As BracketNode
        'offset previous top losing nodes
        If ivNumLevels > 1 Then
            'make sure the head node is correct
            For Each lNode In ivHeadNodes
                ' Every head is put in the final round so that all levels finish together.
                lNode.setRound(ivRounds)
            Next
            'fix all levels and rounds - make sure nodes get winner sequence ids
            For lLevel = ivNumLevels To 2 Step -1 'go through each level to correct the round numbers (head levels aren't affected but need to be corrected)
                For lRound = 1 To ivRounds
                    lNodes = getNodes(lRound, lLevel)
                    For Each lNode In lNodes
                        If lNode.getPreviousBottomNode IsNot Nothing AndAlso lNode.getLevelId - 1 = lNode.getPreviousBottomNode.getLevelId Then
                            lNode.getPreviousBottomNode.setRound(lNode.getRound - 1)
                        End If
                        If lNode.getPreviousTopNode IsNot Nothing AndAlso lNode.getLevelId - 1 = lNode.getPreviousTopNode.getLevelId Then
                            lNode.getPreviousTopNode.setRound(lNode.getRound - 1)
                        End If
                    Next
                Next
            Next
        End If
        'sort all nodes by seqid - this is a 2 step process because previous top nodes will have empty seqids
        lSeqId = 1
        ' Sequence ids are assigned round by round, then level by level, then in the existing id
        ' order within each group that getNodes sorts. For example, four round-1 level-1 nodes get
        ' ids 1 to 4, two round-1 level-2 nodes get 5 and 6, and round 2 level 1 starts at 7.
        For lRound = 1 To ivRounds
            For lLevel = 1 To ivNumLevels
                lNodes = getNodes(lRound, lLevel)
                For Each lNode In lNodes
                    lNode.setSequenceID(lSeqId)
                    lSeqId = lSeqId + 1
                Next
            Next
        Next

        ivPerformanceCache.clear()
    End Sub

    ''' <summary>
    ''' Finds the node whose game matches pGame by ID, then uses the game state to copy the winning
    ''' team into the winner node and the losing team into the loser node. State 2 means the home
    ''' team won and state 3 means the away team won.
    ''' </summary>
    Public Sub processGameUpdate(ByVal pGame As Game)
        Dim lWinnerNode As BracketNode
        Dim lLoserNode As BracketNode
        Dim lNode As BracketNode = getNodeForGame(pGame)
        Dim lTeam As Team
        Dim lIsLoserCol As Boolean = False
        If lNode IsNot Nothing Then
            lWinnerNode = lNode.getWinnerNode
            lTeam = Nothing
            If lWinnerNode IsNot Nothing Then
                'in a double elimination bracket the winner and the loser of this game
                'can go on to the same node
                If getBracketType() = BRACKET_TYPE.DOUBLE_ELIM AndAlso _
                lNode.getLoserNode() IsNot Nothing AndAlso _
                lWinnerNode.getSequenceId() = lNode.getLoserNode().getSequenceId() Then
                    ' In a double elimination bracket, when the winner and loser links point to
                    ' the same node, both teams go into that node's game directly instead of into
                    ' top and bottom slots.
                    lIsLoserCol = True
                End If
                If lIsLoserCol Then
                    ' For example, if the away team won, it becomes home in the next game and the
                    ' old home team becomes away; if the home team won, it stays home and the away
                    ' side is left empty.
                    If lNode.getGame.getGameState = 3 Then 'Away team won
                        lWinnerNode.getGame.setAwayTeam(lNode.getGame.getHomeTeam)
                        lWinnerNode.getGame.setHomeTeam(lNode.getGame.getAwayTeam)
                    ElseIf lNode.getGame.getGameState = 2 Then 'Home team won
                        lWinnerNode.getGame.setHomeTeam(lNode.getGame.getHomeTeam)
                        lWinnerNode.getGame.setAwayTeam(Nothing)
                    ElseIf lNode.getGame.getGameState = 0 Or lNode.getGame.getGameState = 4 Then
                        lWinnerNode.getGame.setAwayTeam(Nothing)
                        lWinnerNode.getGame.setHomeTeam(Nothing)
                    End If
                Else
                    If lNode.getGame.getGameState = 2 Then 'Home team won
                        lTeam = lNode.getGame.getHomeTeam()
                    ElseIf lNode.getGame.getGameState = 3 Then 'Away team won
                        lTeam = lNode.getGame.getAwayTeam
                    ElseIf isTrueBYEGame(ivDivision, lNode.getGame) Then
                        If lNode.getGame.getHomeTeam IsNot Nothing Then
                            lTeam = lNode.getGame.getHomeTeam
                        Else
                            lTeam = lNode.getGame.getAwayTeam
                        End If
                    End If
                    ' State 0 undoes any earlier progress of both teams along both the winner and
                    ' loser paths, down the chain.
                    If lNode.getGame.getGameState = 0 Then
                        clearTeamsProgression(pGame.getHomeTeam, lNode.getWinnerNode)
                        clearTeamsProgression(pGame.getHomeTeam, lNode.getLoserNode)
                        clearTeamsProgression(pGame.getAwayTeam, lNode.getWinnerNode)
                        clearTeamsProgression(pGame.getAwayTeam, lNode.getLoserNode)
                    ElseIf lWinnerNode.getPreviousTopNode.getSequenceId = lNode.getSequenceId Then 'Top team
                        lWinnerNode.setTopTeam(lTeam)
                    Else
                        lWinnerNode.setBottomTeam(lTeam)
                    End If
                End If
            End If
            ' The loser is routed only when the shared-node case did not already fill the next
            ' game; for states other than 2 and 3, lTeam stays Nothing and the loser slot is
            ' emptied.
            If Not lIsLoserCol Then
                lLoserNode = lNode.getLoserNode
                lTeam = Nothing 'reset team for assignment
                If lLoserNode IsNot Nothing Then
                    If lNode.getGame.getGameState = 2 Then 'the away team lost in this case
                        lTeam = lNode.getGame.getAwayTeam
                    ElseIf lNode.getGame.getGameState = 3 Then 'the home team lost in this case
                        lTeam = lNode.getGame.getHomeTeam
                    End If
                    If lLoserNode.getPreviousTopNode.getSequenceId = lNode.getSequenceId Then 'Top team
                        lLoserNode.setTopTeam(lTeam)
                    Else
                        lLoserNode.setBottomTeam(lTeam)
                    End If
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Removes a team from the node's game by ID match, then follows that node's winner and loser
    ''' links recursively. The walk stops at the first node whose game does not hold the team, or at
    ''' a missing link.
    ''' </summary>
    Public Sub clearTeamsProgression(ByVal pTeam As Team, ByVal pNode As BracketNode)
        Dim lGame As Game
        If Not (pTeam Is Nothing Or pNode Is Nothing) Then
            lGame = pNode.getGame
            If lGame.hasTeam(pTeam) Then
                If lGame.getHomeTeam IsNot Nothing AndAlso lGame.getHomeTeam.getID = pTeam.getID Then
                    lGame.setHomeTeam(Nothing)
                End If
                If lGame.getAwayTeam IsNot Nothing AndAlso lGame.getAwayTeam.getID = pTeam.getID Then
                    lGame.setAwayTeam(Nothing)
                End If
                'recursive call to this function to clear down the chain
                clearTeamsProgression(pTeam, pNode.getWinnerNode)
                clearTeamsProgression(pTeam, pNode.getLoserNode)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Advances the lone team out of each node that has a bye. The state is set to a home or away
    ''' win before processGameUpdate, because that method reads the state; afterwards it is set to
    ''' 4.
    ''' </summary>
    Public Sub promoteBYEs()
        Dim lGame As Game
        Dim lNode As BracketNode
        For Each lNode In getNodes()
            If Not requiresPlayTime(lNode) Then
                lGame = lNode.getGame
                ' A node with a bye side but no team yet present is left untouched.
                If lGame.getHomeTeam IsNot Nothing Or lGame.getAwayTeam IsNot Nothing Then
                    If lGame.getHomeTeam IsNot Nothing Then
                        lGame.setGameState(2)
                    Else
                        lGame.setGameState(3)
                    End If
                    Call processGameUpdate(lGame)
                    lGame.setGameState(4)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks from the end because removing from a Collection by index shifts the later items down;
    ''' a forward walk would skip the item after each removal.
    ''' </summary>
    Private Sub eraseLevel(ByVal pLevelID As Short)
        Dim lSeq As Short
        Dim lNode As BracketNode

        lSeq = ivNodes.Count
        Do While lSeq >= 1
            lNode = ivNodes.Item(lSeq)
            If lNode.getLevelId = pLevelID Then
                ivNodes.Remove(lSeq)
            End If
            lSeq = lSeq - 1
        Loop

        lSeq = ivHeadNodes.Count
        Do While lSeq >= 1
            lNode = ivHeadNodes.Item(lSeq)
            If lNode.getLevelId = pLevelID Then
                ivHeadNodes.Remove(lSeq)
            End If
            lSeq = lSeq - 1
        Loop
        ivPerformanceCache.clear()
    End Sub
    ''' <summary>
    ''' Collects every level's games for each bracket round, using the whole-set cache. With pools,
    ''' the range starts after the pool rounds; for example, 3 pool rounds and 4 bracket rounds give
    ''' rounds 4 to 7.
    ''' </summary>
    Public Function getAllRoundGames() As RoundGamesCollection
        Dim lCollection As New RoundGamesCollection(ivDivision)
        Dim x, y As Short 'levels and rounds
        Dim lStart, lEnd As Short
        If Not ivPerformanceCache.hasAllRoundGames Then
            'determine if there are any pool rounds
            lStart = 1
            If ivFromPool Then
                lStart = ivPoolManager.getPoolSettings.getNumberOfRounds + 1
            End If
            lEnd = lStart + getNumRounds() - 1
            For x = lStart To lEnd
                For y = 1 To ivNumLevels
                    lCollection.add(getRoundGames(x, y))
                Next
            Next
            ivPerformanceCache.setAllRoundGames(lCollection)
        Else
            lCollection = ivPerformanceCache.getAllRoundGames
        End If
        Return lCollection
    End Function
    ''' <summary>
    ''' Same as getRoundGames but leaves out nodes with a bye, because those games never need a time
    ''' slot; the result is cached separately per level and round.
    ''' </summary>
    Public Function getAssignableRoundGames(ByVal pRound As Short, ByVal pLevel As Short) As RoundGames
        Dim lCollection As New RoundGames(ivDivision)
        Dim lNode As BracketNode
        If Not ivPerformanceCache.hasAssignableLevelRoundGames(pLevel, pRound) Then
            If pLevel = 1 Then
                ' Level 1 is labelled the winners bracket and every higher level is labelled
                ' consolation.
                lCollection.RoundType = ROUND_TYPE.WINNERS_BRACKET
            Else
                lCollection.RoundType = ROUND_TYPE.CONSOLATION_BRACKET
            End If
            lCollection.RoundNumber = pRound
            For Each lNode In getNodes(pRound, pLevel)
                'sorts out the gray nodes
                If requiresPlayTime(lNode) Then
                    lCollection.add(lNode.getGame)
                End If
            Next
            ivPerformanceCache.addAssignableLevelRoundGames(pLevel, pRound, lCollection)
        Else
            lCollection = ivPerformanceCache.getAssignableLevelRoundGames(pLevel, pRound)
        End If
        Return lCollection
    End Function
    ''' <summary>
    ''' All games of one round on one level, in sequence id order, with bye games included.
    ''' </summary>
    Public Function getRoundGames(ByVal pRound As Short, ByVal pLevel As Short) As RoundGames
        Dim lCollection As New RoundGames(ivDivision)
        Dim lNode As BracketNode
        If Not ivPerformanceCache.hasLevelRoundGames(pLevel, pRound) Then
            If pLevel = 1 Then
                lCollection.RoundType = ROUND_TYPE.WINNERS_BRACKET
            Else
                lCollection.RoundType = ROUND_TYPE.CONSOLATION_BRACKET
            End If
            lCollection.RoundNumber = pRound
            For Each lNode In getNodes(pRound, pLevel)
                lCollection.add(lNode.getGame)
            Next
            ivPerformanceCache.addLevelRoundGames(pLevel, pRound, lCollection)
        Else
            lCollection = ivPerformanceCache.getLevelRoundGames(pLevel, pRound)
        End If
        Return lCollection
    End Function
    ''' <summary>
    ''' Assignable counterpart of getAllRoundGames, walking the same round range and levels.
    ''' </summary>
    Public Function getAssignableRoundGames() As RoundGamesCollection
        Dim lCollection As New RoundGamesCollection(ivDivision)
        Dim x, y As Short 'levels and rounds
        Dim lStart, lEnd As Short
        If Not ivPerformanceCache.hasAssignableRoundGames Then
            'determine if there are any pool rounds
            lStart = 1
            If ivFromPool Then
                lStart = ivPoolManager.getPoolSettings.getNumberOfRounds + 1
            End If
            lEnd = lStart + getNumRounds() - 1
            For x = lStart To lEnd
                For y = 1 To ivNumLevels
                    lCollection.add(getAssignableRoundGames(x, y))
                Next
            Next
            ivPerformanceCache.setAssignableRoundGames(lCollection)
        Else
            lCollection = ivPerformanceCache.getAssignableRoundGames
        End If
        Return lCollection
    End Function
    ''' <summary>
    ''' Adds nodes depth first through the bottom feeder and then the top feeder. The walk stops at
    ''' any feeder on another level, so other levels' nodes are not added here.
    ''' </summary>
    Private Sub recursiveNodeAdd(ByVal pNode As BracketNode, ByVal pLevel As Short)
        If pLevel = pNode.getLevelId Then
            ivNodes.Add(pNode)
            If pNode.getPreviousBottomNode IsNot Nothing Then
                recursiveNodeAdd(pNode.getPreviousBottomNode, pLevel)
            End If
            If pNode.getPreviousTopNode IsNot Nothing Then
                recursiveNodeAdd(pNode.getPreviousTopNode, pLevel)
            End If
        End If
        ivPerformanceCache.clear()
    End Sub
    ''' <summary>
    ''' Scans all nodes for the round and level, sorts them by sequence id and caches the list;
    ''' callers receive the cached ArrayList itself, not a copy.
    ''' </summary>
    Public Function getNodes(ByVal pRound As Short, ByVal pLevel As Short) As ArrayList
        Dim lEnum As IEnumerator
        Dim lNode As BracketNode
        Dim lNodes As New ArrayList
        If Not ivPerformanceCache.hasLevelRoundNodes(pLevel, pRound) Then
            lEnum = ivNodes.GetEnumerator
            lEnum.Reset()
            Do While lEnum.MoveNext
                lNode = lEnum.Current
                If lNode.getRound = pRound And lNode.getLevelId = pLevel Then
                    lNodes.Add(lNode)
                End If
            Loop
            'sort by sequence id
            sortBySeqId(lNodes)
            ivPerformanceCache.addLevelRoundNodes(pLevel, pRound, lNodes)
        Else
            lNodes = ivPerformanceCache.getLevelRoundNodes(pLevel, pRound)
        End If
        Return lNodes
    End Function
    Public Function getNodes() As Collection
        Return ivNodes
    End Function
    ''' <summary>
    ''' Matches on game ID rather than object identity. Only a found node is cached; if none
    ''' matches, the method returns Nothing.
    ''' </summary>
    Public Function getNodeForGame(ByVal pGame As Game) As BracketNode
        Dim lEnum As IEnumerator
        Dim lNode As BracketNode
        Dim lFound As Boolean
        Dim lReturn As BracketNode
        If Not ivPerformanceCache.hasGameNodeMapped(pGame) Then
            lEnum = ivNodes.GetEnumerator
            lEnum.Reset()
            lFound = False
            lReturn = Nothing
            Do While lEnum.MoveNext And Not lFound
                lNode = lEnum.Current
                If lNode.getGame.getID = pGame.getID Then
                    lReturn = lNode
                    lFound = True
                    ivPerformanceCache.addGameNodeMapping(pGame, lReturn)
                End If
            Loop
        Else
            lReturn = ivPerformanceCache.getGameNodeMapping(pGame)
        End If
        Return lReturn
    End Function
    ''' <summary>
    ''' An in-place exchange sort costing O(n²). The getSequenceId calls on ArrayList items bind
    ''' late, which Option Strict Off allows.
    ''' </summary>
    Private Sub sortBySeqId(ByRef pArray As ArrayList)
        Dim x, y As Short
        Dim lNode As BracketNode
        For x = 0 To pArray.Count - 2
            For y = x + 1 To pArray.Count - 1
                If pArray(x).getSequenceId > pArray(y).getSequenceId Then
                    lNode = pArray(x) 'save spot
                    pArray(x) = pArray(y)
                    pArray(y) = lNode
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Checks only the level-1 head node's game; fillNodesWithGames gives every node one.
    ''' </summary>
    Public Function needsGamesAssigned() As Boolean
        Dim lNode As BracketNode = getHeadNode(1)
        If lNode.getGame Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Counts nodes in the round that need play time: level 1 when pWinningBracket is True, every
    ''' higher level when it is False.
    ''' </summary>
    Public Function getGameCount(ByVal pRound As Short, ByVal pWinningBracket As Boolean) As Short
        Dim lEnum As IEnumerator = ivNodes.GetEnumerator()
        lEnum.Reset()
        Dim lNode As BracketNode
        Dim lCount As Short = 0
        Do While lEnum.MoveNext
            lNode = lEnum.Current
            If lNode.getRound() = pRound Then
                If requiresPlayTime(lNode) Then
                    If (pWinningBracket) And (lNode.getLevelId() = 1) Then
                        lCount = lCount + 1
                    ElseIf (Not pWinningBracket) And (lNode.getLevelId() > 1) Then
                        lCount = lCount + 1
                    End If

                End If
            End If
        Loop
        Return lCount
    End Function
    ''' <summary>
    ''' A cache miss triggers one full scan that also caches every other node's sequence id not yet
    ''' mapped, so later lookups are served from the cache. A missing id returns Nothing, and with
    ''' duplicate ids the earlier mapping is kept.
    ''' </summary>
    Public Function getNodeBySeqID(ByVal pSequenceID As Short) As BracketNode
        Dim lEnum As IEnumerator = ivNodes.GetEnumerator
        Dim lNode As BracketNode
        Dim lBracketNode As BracketNode
        Dim lFound As Boolean
        If Not ivPerformanceCache.hasSequenceNodeMapped(pSequenceID) Then
            lEnum.Reset()
            lFound = False
            Do While lEnum.MoveNext
                lNode = lEnum.Current
                If lNode.getSequenceId = pSequenceID Then
                    lFound = True
                    ivPerformanceCache.addSequenceNodeMapping(pSequenceID, lNode)
                ElseIf Not ivPerformanceCache.hasSequenceNodeMapped(lNode.getSequenceId) Then
                    ivPerformanceCache.addSequenceNodeMapping(lNode.getSequenceId, lNode)
                End If
            Loop

            If Not lFound Then
                lBracketNode = Nothing
            Else
                lBracketNode = ivPerformanceCache.getSequenceNodeMapping(pSequenceID)
            End If
        Else
            lBracketNode = ivPerformanceCache.getSequenceNodeMapping(pSequenceID)
        End If

        Return lBracketNode
    End Function
    ''' <summary>
    ''' Works like getNodeBySeqID but keys on both the top and bottom seed numbers. On the scan, the
    ''' matching node is mapped only under pSeedNum, while other nodes' seeds are mapped where not
    ''' yet present.
    ''' </summary>
    Public Function getNodeBySeedNum(ByVal pSeedNum As Short) As BracketNode
        Dim lEnum As IEnumerator = ivNodes.GetEnumerator
        Dim lNode As BracketNode
        Dim lBracketNode As BracketNode
        Dim lFound As Boolean
        If Not ivPerformanceCache.hasSeedNodeMapped(pSeedNum) Then
            lEnum.Reset()
            lFound = False
            Do While lEnum.MoveNext
                lNode = lEnum.Current
                If lNode.getTopSeedNum = pSeedNum Or lNode.getBottomSeedNum = pSeedNum Then
                    lFound = True
                    ivPerformanceCache.addSeedNodeMapping(pSeedNum, lNode)
                    'add all of the node keys
                Else
                    If Not ivPerformanceCache.hasSeedNodeMapped(lNode.getTopSeedNum) Then
                        ivPerformanceCache.addSeedNodeMapping(lNode.getTopSeedNum, lNode)
                    End If
                    If Not ivPerformanceCache.hasSeedNodeMapped(lNode.getBottomSeedNum) Then
                        ivPerformanceCache.addSeedNodeMapping(lNode.getBottomSeedNum, lNode)
                    End If
                End If
            Loop
            If Not lFound Then
                lBracketNode = Nothing
            Else
                lBracketNode = ivPerformanceCache.getSeedNodeMapping(pSeedNum)
            End If
        Else
            lBracketNode = ivPerformanceCache.getSeedNodeMapping(pSeedNum)
        End If
        Return lBracketNode
    End Function
    Public Function getWinningNode() As BracketNode
        Return getHeadNode(1)
    End Function
    ''' <summary>
    ''' Has no declared return type, so it returns Object and callers bind late; an unknown level
    ''' makes Collection.Item raise an error.
    ''' </summary>
    Public Function getHeadNode(ByVal pLevel As Short)
        Return ivHeadNodes.Item(Str(pLevel))
    End Function
    Public Sub setSize(ByVal pSize As Short)
        ivSize = pSize
    End Sub
    Public Function getSize() As Short
        Return ivSize
    End Function
    Public Function hasAssignedTeams() As Boolean
        Return ivHasTeamsAssigned
    End Function
    ''' <summary>
    ''' With pools, the count comes from the pool settings, read through the division's pool
    ''' manager. Without pools, it counts filled top and bottom slots in round 1 of level 1; for
    ''' example, four nodes with one empty bye slot give 7.
    ''' </summary>
    Public Function getAssignedTeamCnt() As Short
        Dim lNode As BracketNode
        Dim lNodes As ArrayList
        Dim lCnt As Short
        If ivPoolManager IsNot Nothing Then
            lCnt = ivDivision.getPoolManager.getPoolSettings.getTotalNumberOfTeamsToGoToBracket
        Else
            lNodes = getNodes(1, 1)
            lCnt = 0
            For Each lNode In lNodes
                If lNode.getTopTeam IsNot Nothing Then lCnt = lCnt + 1
                If lNode.getBottomTeam IsNot Nothing Then lCnt = lCnt + 1
            Next
        End If
        Return lCnt
    End Function
    Public Sub setNumRounds(ByVal pRounds As Short)
        ivRounds = pRounds
    End Sub
    Public Function getNumRounds() As Short
        Return ivRounds
    End Function
    ''' <summary>
    ''' A single level uses all rounds. A multi-level double elimination bracket returns the round
    ''' count less 3. Other multi-level brackets ask the level's head node for its level round.
    ''' </summary>
    Public Function getNumRounds(ByVal pLevel As Short) As Short
        If ivNumLevels = 1 Then
            Return ivRounds
        Else
            If getBracketType() = BRACKET_TYPE.DOUBLE_ELIM Then
                Return ivRounds - 3
            Else
                Return getHeadNode(pLevel).getLevelRound()
            End If
        End If
    End Function
    Public Function getFirstRoundNumber() As Short
        If ivFromPool Then
            Return ivDivision.getPoolManager.getPoolSettings.getNumberOfRounds + 1
        Else
            Return 1
        End If
    End Function
    ''' <summary>
    ''' Both fields are set before seedAdvantage runs, because it reads them from this bracket.
    ''' </summary>
    Public Sub setSeedType(ByVal pType As SEED_TYPE, ByVal pHomeOnTop As Boolean)
        ivSeedType = pType
        ivDrawHomeOnTop = pHomeOnTop
        BracketSeeder.seedAdvantage(Me)
        ivPerformanceCache.clear()
    End Sub
    Public Function getSeedType() As SEED_TYPE
        Return ivSeedType
    End Function
    Public Sub setBracketType(ByVal pType As BRACKET_TYPE)
        ivBracketType = pType
    End Sub
    Public Function getBracketType() As BRACKET_TYPE
        Return ivBracketType
    End Function
    Public Sub setNumberOfLevels(ByVal pNum As Short)
        ivNumLevels = pNum
    End Sub
    Public Function getNumberOfLevels() As Short
        Return ivNumLevels
    End Function
    Public Function initializeLevel(ByVal pLevel As Short)
        Dim x As Short
        Dim lNode As BracketNode
        Dim lNodes As ArrayList = getNodes(1, pLevel)
        For x = 0 To lNodes.Count - 1
            lNode = lNodes(x)
            lNode.setLevelID(pLevel)
        Next
        ivPerformanceCache.clear()
    End Function
    ''' <summary>
    ''' Any earlier pool offset is removed first so that offsets never stack, then every node's
    ''' round is shifted by the pool round count; for example, 3 pool rounds move round 1 to round
    ''' 4.
    ''' </summary>
    Public Sub setPools(ByVal pPoolManager As PoolManager)
        Dim lNode As BracketNode
        Dim lOffSet As Short
        If ivPoolManager IsNot Nothing Then
            removePools()
        End If
        ivFromPool = True
        ivPoolManager = pPoolManager
        'add pool settings offset
        lOffSet = pPoolManager.getPoolSettings.getNumberOfRounds
        For Each lNode In ivNodes
            lNode.setRound(lNode.getRound + lOffSet)
        Next
        ivPerformanceCache.clear()
    End Sub
    ''' <summary>
    ''' Reverses setPools by subtracting the same pool round count; the flag is cleared even when no
    ''' manager is attached.
    ''' </summary>
    Public Sub removePools()
        Dim lNode As BracketNode
        Dim lOffSet As Short
        ivFromPool = False
        If ivPoolManager IsNot Nothing Then
            lOffSet = ivPoolManager.getPoolSettings.getNumberOfRounds
            For Each lNode In ivNodes
                lNode.setRound(lNode.getRound - lOffSet)
            Next
            ivPoolManager = Nothing
        End If
        ivPerformanceCache.clear()

    End Sub
    ''' <summary>
    ''' False when either side of the node is a bye, as judged by isTopTeamABYE or isBottomTeamABYE
    ''' for the division; the answer is cached per node until the next clear.
    ''' </summary>
    Public Function requiresPlayTime(ByVal pNode As BracketNode) As Boolean


        Dim lReturn As Boolean = True
        If Not ivPerformanceCache.hasPlaytimeRequired(pNode) Then
            If (isBottomTeamABYE(ivDivision, pNode) Or isTopTeamABYE(ivDivision, pNode)) Then
                lReturn = False
            Else
                lReturn = True
            End If
            ivPerformanceCache.addPlaytimeRequired(pNode, lReturn)
        Else
            lReturn = ivPerformanceCache.getPlaytimeRequired(pNode)
        End If
        Return lReturn
    End Function


    ''' <summary>
    ''' True when neither feeder is on the node's own level, which includes a node with no feeders
    ''' at all.
    ''' </summary>
    Private Function isFirstRoundOnLevel(ByVal pNode As BracketNode) As Boolean
        Dim lReturn As Boolean = False
        If pNode.getPreviousTopNode Is Nothing Then
            If pNode.getPreviousBottomNode Is Nothing Then
                lReturn = True 'head node
            ElseIf pNode.getPreviousBottomNode.getLevelId <> pNode.getLevelId Then
                lReturn = True
            End If
        Else 'there is a top node
            If pNode.getPreviousBottomNode Is Nothing Then
                If pNode.getPreviousTopNode.getLevelId <> pNode.getLevelId Then
                    lReturn = True
                End If
            Else
                If Not (pNode.getPreviousTopNode.getLevelId = pNode.getLevelId) And Not (pNode.getPreviousBottomNode.getLevelId = pNode.getLevelId) Then
                    lReturn = True
                End If
            End If
        End If
        Return lReturn
    End Function

    ''' <summary>
    ''' Empties every game first so that no team from an earlier seeding remains, then places each
    ''' team by its Seed and marks the bracket as assigned.
    ''' </summary>
    Public Sub seedTeams(ByVal pTeams As TeamCollection)
        Dim x As Short
        Dim lTeam As Team
        removeTeamAssignments()
        For x = 0 To pTeams.Count - 1
            lTeam = pTeams.index(x)
            seedTeam(lTeam, lTeam.Seed)
        Next
        ivHasTeamsAssigned = True
        ivPerformanceCache.clear()
    End Sub
    ''' <summary>
    ''' Nodes that have no game yet are skipped.
    ''' </summary>
    Public Sub removeTeamAssignments()
        'just wipe out the teams in the games (this resets assignment)
        Dim lGame As Game
        Dim lNode As BracketNode
        For Each lNode In ivNodes
            lGame = lNode.getGame
            If lGame IsNot Nothing Then
                lGame.setHomeTeam(Nothing)
                lGame.setAwayTeam(Nothing)
            End If
        Next
        'reset the flag indicating that teams have been assigned
        ivHasTeamsAssigned = False
        ivPerformanceCache.clear()
    End Sub
    ''' <summary>
    ''' Only level 1 of the first bracket round is searched. If a node's top and bottom seeds both
    ''' match, only the top slot is filled, and a seed that matches no node leaves the team
    ''' unplaced.
    ''' </summary>
    Private Sub seedTeam(ByVal pTeam As Team, ByVal pSeed As Short)
        Dim x As Short
        Dim lCollection As ArrayList
        Dim lNode As BracketNode
        Dim lRound As Short
        If ivFromPool And ivPoolManager IsNot Nothing Then
            'move first round down one to get past pool rounds
            lRound = 1 + ivPoolManager.getPoolSettings.getNumberOfRounds()
        Else
            lRound = 1
        End If
        lCollection = getNodes(lRound, 1)
        'now find in collection which node to put it in
        For x = 0 To lCollection.Count - 1
            lNode = lCollection.Item(x)
            If lNode.getTopSeedNum = pSeed Then
                lNode.setTopTeam(pTeam)
            ElseIf lNode.getBottomSeedNum = pSeed Then
                lNode.setBottomTeam(pTeam)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Inserts one BRACKETS row and then has each node write itself. OLE DB binds the ? markers by
    ''' position, so the parameters must stay in the order of the column list.
    ''' </summary>
    Public Sub persist(ByVal pOleConnection As OleDb.OleDbConnection)
        Dim lOleCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand()
        Dim lNode As BracketNode
        lOleCommand.Connection = pOleConnection
        lOleCommand.CommandText = "INSERT INTO BRACKETS " & _
                                    "(Rounds,MaxTeamSize,SeedType,DrawHomeOnTop,HasTeamsAssigned, BracketType,NumLevels,FromPool,DivisionID)"
        With lOleCommand
            .CommandText &= " VALUES (?,?,?,?,?,?,?,?,?)"
            .Parameters.Add(New OleDb.OleDbParameter("@Rounds", ivRounds))
            .Parameters.Add(New OleDb.OleDbParameter("@MaxTeamSize", ivSize))
            .Parameters.Add(New OleDb.OleDbParameter("@SeedType", CInt(ivSeedType)))
            .Parameters.Add(New OleDb.OleDbParameter("@DrawHomeOnTop", ivDrawHomeOnTop))
            .Parameters.Add(New OleDb.OleDbParameter("@HasTeamsAssigned", hasAssignedTeams()))
            .Parameters.Add(New OleDb.OleDbParameter("@BracketType", CInt(ivBracketType)))
            .Parameters.Add(New OleDb.OleDbParameter("@NumLevels", ivNumLevels))
            .Parameters.Add(New OleDb.OleDbParameter("@FromPool", ivFromPool))
            .Parameters.Add(New OleDb.OleDbParameter("@DivisionID", getDivision().getID()))
        End With
        lOleCommand.ExecuteNonQuery()
        'enumerate all nodes
        For Each lNode In ivNodes
            lNode.persist(pOleConnection, ivDivision)
        Next
        lOleCommand.Dispose()
    End Sub
    ''' <summary>
    ''' Reads the division's first BRACKETS row, then creates nodes from BRACKET_NODES, appending to
    ''' the existing collections. A node with both WinnerNodeID and LoserNodeID equal to 0 is stored
    ''' as the head of its level.
    ''' </summary>
    Public Sub load(ByVal pOleConnection As OleDb.OleDbConnection)
        Dim lOleCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand()
        Dim lOleDr As OleDb.OleDbDataReader
        Dim lLoadBracket As Boolean = True
        Dim lBracketNode As BracketNode
        Dim lSeedType As SEED_TYPE
        lOleCommand.Connection = pOleConnection
        lOleCommand.CommandText = "SELECT * FROM BRACKETS WHERE DivisionID = ?"
        lOleCommand.Parameters.Add(New OleDb.OleDbParameter("@DivisionID", ivDivision.getID()))
        lOleDr = lOleCommand.ExecuteReader
        lLoadBracket = False
        If lOleDr.Read Then
            lLoadBracket = True
            setNumRounds(lOleDr.Item("Rounds"))
            setSize(lOleDr.Item("MaxTeamSize"))
            lSeedType = lOleDr.Item("SeedType")

            'Check for version number prior to slurping data from new field.
            If (ivStoredVersion >= "1.52") Then
                ivDrawHomeOnTop = lOleDr.Item("DrawHomeOnTop")
            Else
                ivDrawHomeOnTop = False
            End If

            ivHasTeamsAssigned = lOleDr.Item("HasTeamsAssigned")
            setBracketType(lOleDr.Item("BracketType"))
            setNumberOfLevels(lOleDr.Item("NumLevels"))
            ivFromPool = lOleDr.Item("FromPool")
        End If
        lOleDr.Close()

        If lLoadBracket Then
            'the DivisionID parameter is still set on the command
            lOleCommand.CommandText = "SELECT SeqID, WinnerNodeID, LoserNodeID, LevelId FROM BRACKET_NODES WHERE DivisionID = ?"
            lOleDr = lOleCommand.ExecuteReader()

            Do While lOleDr.Read
                lBracketNode = New BracketNode
                lBracketNode.setSequenceID(lOleDr.Item("SeqID"))
                lBracketNode.setLevelID(lOleDr.Item("LevelId"))
                ivNodes.Add(lBracketNode)
                If lOleDr.Item("WinnerNodeID") = 0 And lOleDr.Item("LoserNodeID") = 0 Then
                    ivHeadNodes.Add(lBracketNode, Str(lBracketNode.getLevelId()))
                End If
            Loop
            lOleDr.Close()

            ' Each node loads its own details for the division; loadStubs runs in a separate pass
            ' only after every node exists.
            For Each lBracketNode In ivNodes
                lBracketNode.load(pOleConnection, ivDivision)
            Next
            For Each lBracketNode In ivNodes
                lBracketNode.loadStubs(ivDivision)
            Next
            'assignment would wipe these out so it should be set after the assignment
            ivSeedType = lSeedType 'it is not persisted with the assignment so it should be set later
            ' Links the division's pool manager back to this bracket when the division has pools.
            If ivDivision.hasPools And Not ivDivision.getPoolManager Is Nothing Then
                'acquire pool manager here and make sure it is properly related
                ivPoolManager = ivDivision.getPoolManager
                ivDivision.getPoolManager.setBracket(Me, True)
            End If
        End If
        lOleCommand.Dispose()
    End Sub
End Class

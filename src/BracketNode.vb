Imports System.Data.OleDb

''' <summary>
''' A single game slot in the knockout tree, linked forward to where its winner and loser go and
''' backward to the two nodes, seeds or pool places that feed its top and bottom sides. It decides
''' which side is home from the seeds reachable below it and maps top and bottom onto the game's
''' home and away team, score and result. It is saved as one BRACKET_NODES row, and links are saved
''' as sequence IDs so they can be rebuilt after every node has loaded.
''' </summary>
Public Class BracketNode

    ''' <summary>
    ''' Created in the constructor with a reference back to this node, so every node always has one.
    ''' </summary>
    Private ivNodeGraphics As NodeGraphics
    Private ivRound As Short
    Private ivGame As Game

    ''' <summary>
    ''' Forward links: the nodes that this game's winner and loser move on to. Nothing where there
    ''' is no such node.
    ''' </summary>
    Private ivWinnerNode As BracketNode
    Private ivLoserNode As BracketNode
    ''' <summary>
    ''' Backward links: the nodes whose results feed the bottom and top sides. Nothing where a seed
    ''' or a pool place feeds that side instead.
    ''' </summary>
    Private ivPreviousBottomNode As BracketNode
    Private ivPreviousTopNode As BracketNode

    ''' <summary>
    ''' Identifies the node within its division. It is the database key, the cache key for playtime
    ''' flags, the value toString renders, and the value stored in other nodes' stubs.
    ''' </summary>
    Private ivSeqID As Integer

    'Seeding
    Private ivTopSeedNum As Short
    ''' <summary>
    ''' Used for a side only when no previous node feeds it. A lower number counts as the stronger
    ''' seed in the home-team decision.
    ''' </summary>
    Private ivBottomSeedNum As Short

    Private ivFromPool As Boolean = False
    Private ivLevelId As Short
    Private ivTopPool As Pool
    Private ivBottomPool As Pool
    Private ivTopPoolRank As Short
    Private ivBottomPoolRank As Short

    ''' <summary>
    ''' Sequence and pool IDs read by load and held until loadStubs turns them back into object
    ''' references.
    ''' </summary>
    Private ivWinnerNodeStub As Integer
    Private ivLoserNodeStub As Integer
    Private ivPreviousBottomNodeStub As Integer
    Private ivPreviousTopNodeStub As Integer
    Private ivTopPoolStub As Short
    Private ivBottomPoolStub As Short

    Sub New()
        ivNodeGraphics = New NodeGraphics(Me)
    End Sub

    Public Function getGraphics() As NodeGraphics
        Return ivNodeGraphics
    End Function

    Public Sub setRound(ByVal pRound As Short)
        ivRound = pRound
    End Sub

    Public Function getRound() As Short
        Return ivRound
    End Function

    Public Function getLevelRound() As Short
        ' Counts the longest chain of consecutive same-level predecessors, including this node.
        Return countLevelRoundDepth(Me)
    End Function

    ''' <summary>
    ''' Example: the bottom predecessor has the same level and has no predecessors, giving bottom =
    ''' 1 + 1 = 2; the top predecessor has a different level, giving top = 1; the result is 2. Every
    ''' same-level path is walked on every call, so the cost grows with the size of the subtree.
    ''' </summary>
    Private Function countLevelRoundDepth(ByVal pNode As BracketNode) As Short
        Dim BottomLevelRound As Short
        If pNode.getPreviousBottomNode Is Nothing Then
            BottomLevelRound = 1
        ElseIf pNode.getLevelId <> pNode.getPreviousBottomNode.getLevelId Then
            BottomLevelRound = 1
        Else
            BottomLevelRound = 1 + countLevelRoundDepth(pNode.getPreviousBottomNode)
        End If

        Dim TopLevelRound As Short
        If pNode.getPreviousTopNode Is Nothing Then
            TopLevelRound = 1
        ElseIf pNode.getLevelId <> pNode.getPreviousTopNode.getLevelId Then
            TopLevelRound = 1
        Else
            TopLevelRound = 1 + countLevelRoundDepth(pNode.getPreviousTopNode)
        End If

        If TopLevelRound > BottomLevelRound Then Return TopLevelRound
        Return BottomLevelRound
    End Function

    Public Function isBottomTeamAtHome() As Boolean
        Return Not isTopTeamAtHome()
    End Function

    Public Function isTopTeamAtHome() As Boolean
        Dim lTopHighestSeed, lBottomHighestSeed As Short
        ' Nodes above level 1 always put the top team at home, skipping the seed comparison.
        If getLevelId > 1 Then Return True
        If getPreviousTopNode Is Nothing Then
            lTopHighestSeed = getTopSeedNum
        Else
            lTopHighestSeed = getHighestSeed(getPreviousTopNode)
        End If
        If getPreviousBottomNode Is Nothing Then
            lBottomHighestSeed = getBottomSeedNum
        Else
            lBottomHighestSeed = getHighestSeed(getPreviousBottomNode)
        End If

        ' Ties go to the top side. Example: the top side is fed directly by seed 3 and the bottom
        ' side by a node whose best seed is 2; since 3 <= 2 is false, the bottom team is at home.
        ' Unset seeds read as 0 and win every comparison.
        If lTopHighestSeed <= lBottomHighestSeed Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function getHighestSeed(ByVal pNode As BracketNode) As Short
        'Purpose is to force parent nodes whichever have a lower seed to the bottom.
        '  this will promote an even distribution for when we get to the last  1 or 2 rounds.
        Dim lTopHighestSeed, lBottomHighestSeed As Short
        ' Returns the smallest seed number reachable through level-1 predecessors. Example: a
        ' predecessor fed directly by seeds 4 and 5 returns 4.
        If pNode.getLevelId = 1 Then 'Only get for a level 1 node...seedings get more complicated with "winBubbles" as they promote through the levels 
            If pNode.getPreviousTopNode Is Nothing Then
                lTopHighestSeed = pNode.getTopSeedNum
            Else
                lTopHighestSeed = getHighestSeed(pNode.getPreviousTopNode)
            End If
            If pNode.getPreviousBottomNode Is Nothing Then
                lBottomHighestSeed = pNode.getBottomSeedNum
            Else
                lBottomHighestSeed = getHighestSeed(pNode.getPreviousBottomNode)
            End If
            If lTopHighestSeed <= lBottomHighestSeed Then
                Return lTopHighestSeed
            Else
                Return lBottomHighestSeed
            End If
        Else
            ' A fed-in node from another level gets 9999, so its side loses the comparison unless
            ' the other side is also 9999, in which case the tie favours top.
            Return 9999
        End If
    End Function

    ''' <summary>
    ''' Home or away is worked out again from the current links, level and seeds on every call, so
    ''' set those before assigning teams. Changing them later can swap which of home and away
    ''' getTopTeam reads. With no game attached, the call is ignored.
    ''' </summary>
    Public Sub setTopTeam(ByVal pTeam As Team)
        If Not ivGame Is Nothing Then
            If isTopTeamAtHome() Then
                ivGame.setHomeTeam(pTeam)
            Else
                ivGame.setAwayTeam(pTeam)
            End If
        End If
    End Sub

    ''' <summary>
    ''' False with no game and for any game state other than GAME_STATE.HOME_WIN or GAME_STATE.AWAY_WIN, so both
    ''' isTopWinner and isBottomWinner can be false at once.
    ''' </summary>
    Public Function isTopWinner() As Boolean
        Dim lWinner As Boolean = False

        If Not ivGame Is Nothing Then
            'Top team could be either home or away for game
            If isTopTeamAtHome() Then
                lWinner = ivGame.getGameState = GAME_STATE.HOME_WIN
            Else
                lWinner = ivGame.getGameState = GAME_STATE.AWAY_WIN
            End If

        End If

        Return lWinner

    End Function

    ''' <summary>
    ''' Returns 0 when no game is attached, the same value as a real score of 0.
    ''' </summary>
    Public Function getTopScore() As Short
        Dim lScore As Short = 0

        If Not ivGame Is Nothing Then
            If isTopTeamAtHome() Then
                lScore = ivGame.getHomeScore
            Else
                lScore = ivGame.getAwayScore
            End If
        End If

        Return lScore

    End Function

    Public Function getTopTeam() As Team
        Dim lTeam As Team = Nothing

        If Not ivGame Is Nothing Then
            If isTopTeamAtHome() Then
                lTeam = ivGame.getHomeTeam
            Else
                lTeam = ivGame.getAwayTeam
            End If
        End If

        Return lTeam

    End Function

    Public Sub setBottomTeam(ByVal pTeam As Team)
        ' Mirrors setTopTeam. Because isBottomTeamAtHome is the negation of isTopTeamAtHome, the
        ' two sides always land on opposite game slots.
        If Not ivGame Is Nothing Then
            If isBottomTeamAtHome() Then
                ivGame.setHomeTeam(pTeam)
            Else
                ivGame.setAwayTeam(pTeam)
            End If
        End If
    End Sub

    Public Function isBottomWinner() As Boolean
        Dim lWinner As Boolean = False
        If Not ivGame Is Nothing Then
            'Bottom team could be either home or away for game
            If isBottomTeamAtHome() Then
                lWinner = ivGame.getGameState = GAME_STATE.HOME_WIN
            Else
                lWinner = ivGame.getGameState = GAME_STATE.AWAY_WIN
            End If

        End If

        Return lWinner

    End Function

    Public Function getBottomScore() As Short
        Dim lScore As Short = 0

        If Not ivGame Is Nothing Then
            If isBottomTeamAtHome() Then
                lScore = ivGame.getHomeScore
            Else
                lScore = ivGame.getAwayScore
            End If
        End If

        Return lScore

    End Function

    Public Function getBottomTeam() As Team
        Dim lTeam As Team = Nothing
        If Not ivGame Is Nothing Then
            If isBottomTeamAtHome() Then
                lTeam = ivGame.getHomeTeam
            Else
                lTeam = ivGame.getAwayTeam
            End If
        End If

        Return lTeam
    End Function

    Public Sub setGame(ByVal pGame As Game)
        ivGame = pGame
    End Sub

    Public Function getGame() As Game
        Return ivGame
    End Function

    Public Sub setWinnerNode(ByVal pNode As BracketNode)
        ivWinnerNode = pNode
    End Sub

    Public Function getWinnerNode() As BracketNode
        Return ivWinnerNode
    End Function

    Public Sub setLoserNode(ByVal pNode As BracketNode)
        ivLoserNode = pNode
    End Sub

    Public Function getLoserNode() As BracketNode
        Return ivLoserNode
    End Function

    Public Sub setPreviousTopNode(ByVal pNode As BracketNode)
        ivPreviousTopNode = pNode
    End Sub

    Public Function getPreviousTopNode() As BracketNode
        Return ivPreviousTopNode
    End Function

    Public Sub setPreviousBottomNode(ByVal pNode As BracketNode)
        ivPreviousBottomNode = pNode
    End Sub

    Public Function getPreviousBottomNode() As BracketNode
        Return ivPreviousBottomNode
    End Function

    ''' <summary>
    ''' Keeps isFromPool true while either pool is set. Example: with the bottom pool set, clearing
    ''' the top pool leaves the flag True; with both Nothing, it turns False. The new pool is stored
    ''' after the flag is updated.
    ''' </summary>
    Public Sub setPreviousTopPool(ByVal pPool As Pool)
        If Not pPool Is Nothing Then
            isFromPool = True
        ElseIf getPreviousBottomPool Is Nothing Then
            isFromPool = False
        End If
        ivTopPool = pPool
    End Sub

    Public Function getPreviousTopPool() As Pool
        Return ivTopPool
    End Function

    Public Sub setPreviousTopPoolRank(ByVal pRank As Short)
        ivTopPoolRank = pRank
    End Sub

    Public Function getPreviousTopPoolRank() As Short
        Return ivTopPoolRank
    End Function

    Public Sub setPreviousBottomPool(ByVal pPool As Pool)
        If Not pPool Is Nothing Then
            isFromPool = True
        ElseIf getPreviousTopPool Is Nothing Then
            isFromPool = False
        End If
        ivBottomPool = pPool
    End Sub

    Public Function getPreviousBottomPool() As Pool
        Return ivBottomPool
    End Function

    Public Sub setPreviousBottomPoolRank(ByVal pRank As Short)
        ivBottomPoolRank = pRank
    End Sub

    Public Function getPreviousBottomPoolRank() As Short
        Return ivBottomPoolRank
    End Function

    ''' <summary>
    ''' Decides whether loadStubs resolves the pool stubs. It is also set directly by load from the
    ''' FromPool column.
    ''' </summary>
    Public Property isFromPool() As Boolean
        Get
            Return ivFromPool
        End Get
        Set(ByVal pFromPool As Boolean)
            ivFromPool = pFromPool
        End Set
    End Property

    Public Sub setSequenceID(ByVal pID As Integer)
        ivSeqID = pID
    End Sub

    Public Function getSequenceId() As Integer
        Return ivSeqID
    End Function

    ''' <summary>
    ''' Takes an Integer but stores it in a Short field, so values outside the Short range throw
    ''' OverflowException.
    ''' </summary>
    Public Sub setLevelID(ByVal pID As Integer)
        ivLevelID = pID
    End Sub

    Public Function getLevelId() As Integer
        Return ivLevelId
    End Function

    Public Sub setTopSeedNum(ByVal pNum As Short)
        ivTopSeedNum = pNum
    End Sub

    Public Function getTopSeedNum() As Short
        Return ivTopSeedNum
    End Function

    Public Sub setBottomSeedNum(ByVal pNum As Short)
        ivBottomSeedNum = pNum
    End Sub

    Public Function getBottomSeedNum() As Short
        Return ivBottomSeedNum
    End Function

    ''' <summary>
    ''' Renders the sequence ID alone; for example, 12 gives "12".
    ''' </summary>
    Public Overrides Function toString() As String
        Return "" & getSequenceId()
    End Function

    'Persist the stubs so we don't get recursive persist bahavior
    Public Sub setWinnerNode_Stub(ByVal pNodeStub As Integer)
        ivWinnerNodeStub = pNodeStub
    End Sub

    Public Function getWinnerNode_Stub() As Integer
        Return ivWinnerNodeStub
    End Function

    Public Sub setLoserNode_Stub(ByVal pNodeStub As Integer)
        ivLoserNodeStub = pNodeStub
    End Sub

    Public Function getLoserNode_Stub() As Integer
        Return ivLoserNodeStub
    End Function

    Public Sub setPreviousTopNode_Stub(ByVal pNodeStub As Integer)
        ivPreviousTopNodeStub = pNodeStub
    End Sub

    Public Function getPreviousTopNode_Stub() As Integer
        Return ivPreviousTopNodeStub
    End Function

    Public Sub setPreviousBottomNode_Stub(ByVal pNodeStub As Integer)
        ivPreviousBottomNodeStub = pNodeStub
    End Sub

    Public Function getPreviousBottomNode_Stub() As Integer
        Return ivPreviousBottomNodeStub
    End Function

    Public Sub setPreviousTopPool_Stub(ByVal pPoolStub As Short)
        ivTopPoolStub = pPoolStub
    End Sub

    Public Function getPreviousTopPool_Stub() As Short
        Return ivTopPoolStub
    End Function

    Public Sub setPreviousBottomPool_Stub(ByVal pPoolStub As Short)
        ivBottomPoolStub = pPoolStub
    End Sub

    Public Function getPreviousBottomPool_Stub() As Short
        Return ivBottomPoolStub
    End Function

    ''' <summary>
    ''' Writes one row for this node. Linked nodes, teams, game and pools are stored as their IDs,
    ''' with 0 for none, so related objects are never persisted from here. Each ID is narrowed to
    ''' Short, so a sequence or game ID above 32767 throws OverflowException. Values are rendered as
    ''' text into the statement, and isFromPool becomes True or False.
    ''' </summary>
    Public Sub persist(ByVal pOleConnection As OleDbConnection, ByVal pDivision As Division)
        Dim oc As OleDbCommand
        oc = New OleDbCommand
        oc.Connection = pOleConnection
        oc.CommandText = "INSERT INTO BRACKET_NODES (SeqID,DivisionID,Round,TopTeamID,BottomTeamID,GameID,WinnerNodeID,"
        oc.CommandText &= "LoserNodeID,PreviousBottomNodeID,PreviousTopNodeID,TopSeedNum,BottomSeedNum,"
        oc.CommandText &= "FromPool,LevelId,TopPoolID,BottomPoolID,TopPoolRank,BottomPoolRank)"

        'Determine TopTeam
        Dim lTTeamID As Short = 0
        ' Team IDs go through the home and away decision, so the stored top and bottom IDs follow
        ' the seeding in effect at save time.
        If Not getTopTeam() Is Nothing Then
            lTTeamID = getTopTeam().getID
        End If

        'Determine BottomTeam
        Dim lBTeamId As Short = 0
        If Not getBottomTeam() Is Nothing Then
            lBTeamId = getBottomTeam().getID
        End If

        'Determine WinnerNodeID
        Dim lWinnerNodeID As Short = 0
        If Not getWinnerNode() Is Nothing Then
            lWinnerNodeID = getWinnerNode.getSequenceId
        End If

        'Determine LoserNodeID
        Dim lLoserNodeID As Short = 0
        If Not getLoserNode Is Nothing Then
            lLoserNodeID = getLoserNode.getSequenceId
        End If

        Dim lBottomNodeId As Short = 0
        If Not getPreviousBottomNode Is Nothing Then
            lBottomNodeId = getPreviousBottomNode.getSequenceId
        End If

        'Determine TopNodeID
        Dim lTopNodeId As Short = 0
        If Not getPreviousTopNode Is Nothing Then
            lTopNodeId = getPreviousTopNode.getSequenceId
        End If

        Dim lTopPoolId As Short = 0
        If Not getPreviousTopPool Is Nothing Then
            lTopPoolId = getPreviousTopPool.ID
        End If

        Dim lBottomPoolId As Short = 0
        If Not getPreviousBottomPool Is Nothing Then
            lBottomPoolId = getPreviousBottomPool.ID
        End If

        ' A pool rank is written only when its pool is set; otherwise it is 0, so a leftover rank
        ' with no pool is never saved.
        Dim lTopPoolRank As Short = 0
        If Not getPreviousTopPool Is Nothing Then
            lTopPoolRank = getPreviousTopPoolRank
        End If

        Dim lBottomPoolRank As Short = 0
        If Not getPreviousBottomPool Is Nothing Then
            lBottomPoolRank = getPreviousBottomPoolRank
        End If

        Dim lGameID As Short = 0
        If Not getGame() Is Nothing Then
            lGameID = getGame.getID
        End If

        oc.CommandText &= " VALUES (" & getSequenceId() & "," & pDivision.getID & "," & getRound & "," & lTTeamID & "," & lBTeamId & "," & lGameID & "," & lWinnerNodeID & ","
        oc.CommandText &= lLoserNodeID & "," & lBottomNodeId & "," & lTopNodeId & "," & getTopSeedNum & "," & getBottomSeedNum & ","
        oc.CommandText &= isFromPool & "," & getLevelId & "," & lTopPoolId & "," & lBottomPoolId & "," & lTopPoolRank & "," & lBottomPoolRank & ")"

        oc.ExecuteNonQuery()
        oc.Dispose()

    End Sub

    ''' <summary>
    ''' Set the sequence ID before calling, since the query selects by it and the division. With no
    ''' matching row, it throws and names the division. Links are only stored as stubs, so call
    ''' loadStubs after every node in the bracket has loaded.
    ''' </summary>
    Public Sub load(ByVal pOleConnection As OleDbConnection, ByVal pDivision As Division)
        Dim oc As OleDbCommand
        oc = New OleDbCommand
        oc.Connection = pOleConnection
        oc.CommandText = "SELECT * FROM BRACKET_NODES WHERE SeqID = " & getSequenceId() & " AND DivisionID = " & pDivision.getID
        Dim odr As OleDbDataReader = oc.ExecuteReader

        Try
        If odr.Read Then
            setRound(odr.Item("Round"))
            setGame(GameFactory.getGame(odr.Item("GameID")))
            If Not getGame() Is Nothing Then
                ' Passes the game's current state back through setGameState, so whatever that
                ' setter does runs again on load.
                Dim lGameState As Short = getGame.getGameState
                getGame.setGameState(lGameState)
            End If
            setWinnerNode_Stub(CType(odr.Item("WinnerNodeID"), Integer))
            setLoserNode_Stub(CType(odr.Item("LoserNodeID"), Integer))
            setPreviousBottomNode_Stub(CType(odr.Item("PreviousBottomNodeID"), Integer))
            setPreviousTopNode_Stub(CType(odr.Item("PreviousTopNodeID"), Integer))
            setTopSeedNum(odr.Item("TopSeedNum"))
            setBottomSeedNum(odr.Item("BottomSeedNum"))
            isFromPool = CBool(odr.Item("FromPool"))
            setPreviousTopPool_Stub(odr.Item("TopPoolID"))
            setPreviousBottomPool_Stub(odr.Item("BottomPoolID"))
            setPreviousTopPoolRank(odr.Item("TopPoolRank"))
            setPreviousBottomPoolRank(odr.Item("BottomPoolRank"))
        Else
            Throw New Exception("Can't load " & pDivision.Name & ": Corrupt bracket node structure.")
        End If
        Finally
            odr.Close()
            oc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The division's bracket must already contain every node, or getNodeBySeqID cannot find the
    ''' targets. A stub of 0 is what persist writes when there is no link.
    ''' </summary>
    Public Sub loadStubs(ByVal pDivision As Division)
        setWinnerNode(pDivision.getBracket.getNodeBySeqID(getWinnerNode_Stub()))
        setLoserNode(pDivision.getBracket.getNodeBySeqID(getLoserNode_Stub()))
        setPreviousBottomNode(pDivision.getBracket.getNodeBySeqID(getPreviousBottomNode_Stub()))
        setPreviousTopNode(pDivision.getBracket.getNodeBySeqID(getPreviousTopNode_Stub()))
        ' Pool links are resolved only for pool-fed nodes. Setting the top pool first can briefly
        ' turn isFromPool False, because the bottom pool is still unset; the bottom call then sets
        ' it True if that pool resolves. The final flag is True only if at least one pool
        ' resolved.
        If isFromPool Then
            setPreviousTopPool(pDivision.getPoolManager.getPool(getPreviousTopPool_Stub))
            setPreviousBottomPool(pDivision.getPoolManager.getPool(getPreviousBottomPool_Stub))
        End If

    End Sub


End Class

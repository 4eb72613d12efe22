''' <summary>
''' Gathers games of one division into RoundGamesCollection results: either every game related to a
''' given game, or round games for scheduling. Related-game lookups check the division's
''' PerformanceCache first and store each newly built result there, so later calls for the same game
''' return the stored collection. Bracket games are reached by walking BracketNode links.
''' recurseForward follows winner and loser nodes toward later rounds, and recurseBackward follows
''' previous nodes or feeder pools toward earlier rounds. The round queries merge the pool manager's
''' games with the bracket's games level by level.
''' </summary>
Public Class GameGetter
    ''' <summary>
    ''' Supplies the pools, bracket and cache, so every lookup is scoped to this one division.
    ''' </summary>
    Private ivDivision As Division

    Public Sub New(ByVal pDivision As Division)
        ivDivision = pDivision

    End Sub

    Public Function getAllRelatedGames(ByVal pGame As Game) As RoundGamesCollection
        Dim results As RoundGamesCollection = New RoundGamesCollection(ivDivision)
        Dim node As BracketNode
        Dim pool As Pool

        'check if related games are caches
        If Not ivDivision.PerformanceCache.hasRelatedGames(pGame) Then
            If ivDivision.hasBracket Then
                ' A game with no bracket node, or any game in a division without a bracket, takes
                ' the pool branch.
                node = ivDivision.getBracket.getNodeForGame(pGame)
            Else
                node = Nothing
            End If

            If node Is Nothing Then 'not a bracket game, must be pool game
                ' The pool found here is used without a Nothing check.
                pool = ivDivision.getPoolManager.getPool(pGame)

                'get all other pool games for these two teams
                results = pool.getRoundGamesCollection.getGamesByAssignedTeam(pGame.getHomeTeam, ROUND_TYPE.POOL)
                results.add(pool.getRoundGamesCollection.getGamesByAssignedTeam(pGame.getAwayTeam, ROUND_TYPE.POOL))

                'now include tie breaking games that a possible
                Dim collection As Collection = ivDivision.getPoolManager.getBracketNodeTies(pool)
                For Each node In collection
                    results.add(recurseForward(node))
                Next
            Else
                'include all games from here forward to the champsion
                results = recurseForward(node)

                'and include all games from the existing node backwards to the first round of games
                results.add(recurseBackward(node))
            End If

            'cache these games
            ivDivision.PerformanceCache.addRelatedGames(pGame, results)
        Else
            results = ivDivision.PerformanceCache.getRelatedGames(pGame)
        End If

        Return results

    End Function

    ''' <summary>
    ''' Walks toward earlier rounds. A node fed from pools adds those pools' whole round-game
    ''' collections and stops there. Otherwise each previous node adds its game as a one-game
    ''' RoundGames, placed after that node's own ancestors, so earlier rounds come first. Example: a
    ''' node whose top feeder Q1 is fed by two pools yields both pools' games, then Q1's game. Level
    ''' 1 is tagged as winners bracket and any other level as consolation.
    ''' </summary>
    Private Function recurseBackward(ByVal pNode As BracketNode) As RoundGamesCollection
        Dim results As RoundGamesCollection = New RoundGamesCollection(ivDivision)
        Dim rg As RoundGames
        Dim node As BracketNode

        If pNode.isFromPool Then 'from pool
            If pNode.getPreviousTopPool IsNot Nothing Then
                results.add(pNode.getPreviousTopPool.getRoundGamesCollection)
            End If
            If pNode.getPreviousBottomPool IsNot Nothing Then
                results.add(pNode.getPreviousBottomPool.getRoundGamesCollection)
            End If
        Else
            'from node
            node = pNode.getPreviousTopNode
            If node IsNot Nothing Then
                rg = New RoundGames(ivDivision)
                If node.getLevelId = 1 Then
                    rg.RoundType = ROUND_TYPE.WINNERS_BRACKET
                Else
                    rg.RoundType = ROUND_TYPE.CONSOLATION_BRACKET
                End If
                rg.add(node.getGame)
                rg.RoundNumber = node.getRound

                results.add(recurseBackward(node))
                results.add(rg)
            End If

            node = pNode.getPreviousBottomNode
            If node IsNot Nothing Then
                rg = New RoundGames(ivDivision)
                If node.getLevelId = 1 Then
                    rg.RoundType = ROUND_TYPE.WINNERS_BRACKET
                Else
                    rg.RoundType = ROUND_TYPE.CONSOLATION_BRACKET
                End If
                rg.add(node.getGame)
                rg.RoundNumber = node.getRound

                results.add(recurseBackward(node))
                results.add(rg)
            End If
        End If

        Return results

    End Function

    ''' <summary>
    ''' Walks toward later rounds through the winner and loser nodes. Each one adds its game as a
    ''' one-game RoundGames, tagged by level and round, placed after everything further downstream,
    ''' so the latest rounds come first. The recursion ends where a node has neither link.
    ''' </summary>
    Private Function recurseForward(ByVal pNode As BracketNode) As RoundGamesCollection
        Dim results As RoundGamesCollection = New RoundGamesCollection(ivDivision)
        Dim rg As RoundGames = New RoundGames(ivDivision)
        Dim node As BracketNode = pNode.getWinnerNode

        If node IsNot Nothing Then
            rg = New RoundGames(ivDivision)
            If node.getLevelId = 1 Then
                rg.RoundType = ROUND_TYPE.WINNERS_BRACKET
            Else
                rg.RoundType = ROUND_TYPE.CONSOLATION_BRACKET
            End If
            rg.add(node.getGame)
            rg.RoundNumber = node.getRound

            results.add(recurseForward(node))
            results.add(rg)
        End If

        node = pNode.getLoserNode
        If node IsNot Nothing Then
            rg = New RoundGames(ivDivision)
            If node.getLevelId = 1 Then
                rg.RoundType = ROUND_TYPE.WINNERS_BRACKET
            Else
                rg.RoundType = ROUND_TYPE.CONSOLATION_BRACKET
            End If
            rg.add(node.getGame)
            rg.RoundNumber = node.getRound

            results.add(recurseForward(node))
            results.add(rg)
        End If

        Return results

    End Function

    ''' <summary>
    ''' Games assignable in one round: the pool games for that round, then each bracket level's
    ''' assignable games from level 1 up to getNumberOfLevels.
    ''' </summary>
    Public Function getAssignableRoundGamesByRound(ByVal pRound As Short) As RoundGamesCollection
        Dim results As RoundGamesCollection
        Dim level As Short

        'get pool games if there are any
        If ivDivision.hasPools Then
            results = ivDivision.getPoolManager.getRoundGames(pRound)
        Else
            results = New RoundGamesCollection(ivDivision)
        End If

        'get bracket games if there are any
        If ivDivision.hasBracket Then
            For level = 1 To ivDivision.getBracket.getNumberOfLevels
                results.add(ivDivision.getBracket.getAssignableRoundGames(pRound, level))
            Next
        End If

        Return results

    End Function

    ''' <summary>
    ''' The same merge as above, except the bracket is asked for all round games at each level
    ''' rather than only the assignable ones.
    ''' </summary>
    Public Function getAllRoundGamesByRound(ByVal pRound As Short) As RoundGamesCollection
        Dim results As RoundGamesCollection
        Dim level As Short

        'get pool games if there are any
        If ivDivision.hasPools Then
            results = ivDivision.getPoolManager.getRoundGames(pRound)
        Else
            results = New RoundGamesCollection(ivDivision)
        End If

        'get bracket games if there are any
        If ivDivision.hasBracket Then
            For level = 1 To ivDivision.getBracket.getNumberOfLevels
                results.add(ivDivision.getBracket.getRoundGames(pRound, level))
            Next
        End If

        Return results

    End Function

    ''' <summary>
    ''' Across all rounds, the pool games are taken unfiltered while only the bracket's assignable
    ''' games are added.
    ''' </summary>
    Public Function getAssignableRoundGames() As RoundGamesCollection
        Dim results As RoundGamesCollection

        'get pool games
        If ivDivision.hasPools Then
            results = ivDivision.getPoolManager.getAllRoundGames
        Else
            results = New RoundGamesCollection(ivDivision)
        End If

        'add bracket games
        If ivDivision.hasBracket Then
            results.add(ivDivision.getBracket.getAssignableRoundGames)
        End If

        Return results

    End Function

    Public Function getAllRoundGames() As RoundGamesCollection
        Dim results As RoundGamesCollection

        'get pool games
        If ivDivision.hasPools Then
            results = ivDivision.getPoolManager.getAllRoundGames
        Else
            results = New RoundGamesCollection(ivDivision)
        End If

        'add bracket games
        If Not ivDivision.getBracket Is Nothing Then
            results.add(ivDivision.getBracket.getAllRoundGames)
        End If

        Return results

    End Function

End Class

''' <summary>
''' Memoizes bracket lookups so that repeated queries skip recomputation: whole-bracket round
''' collections, per-level round games and nodes, node mappings by game, sequence and seed, related
''' games, and playtime flags. Entries are never invalidated one key at a time; everything stays
''' until clear runs, so callers must clear whenever the bracket changes. Every add uses
''' Hashtable.Add, which throws ArgumentException on a duplicate key, so the calling pattern is has,
''' then get, or else compute and add.
''' </summary>
Public Class BracketPerformanceCache

    ''' <summary>
    ''' Nothing means not cached, and hasAllRoundGames tests for exactly that, so an empty
    ''' collection still counts as cached.
    ''' </summary>
    Private ivAllRoundGamesCache As RoundGamesCollection
    Private ivAssignableRoundGamesCache As RoundGamesCollection
    ''' <summary>
    ''' Keyed by Game.getID, so two Game objects with the same ID share one entry.
    ''' </summary>
    Private ivRelatedGameCache As Hashtable
    Private ivRelatedTopGameCache As Hashtable
    Private ivRelatedBottomGameCache As Hashtable
    ''' <summary>
    ''' Keyed by the node's Integer sequence ID, while the sequence and seed maps use Short keys. A
    ''' boxed Short and a boxed Integer of equal value are different Hashtable keys, so each map
    ''' only works with the key type its method signatures pass in.
    ''' </summary>
    Private ivPlaytimeRequiredCache As Hashtable
    Private ivGameNodeMapping As Hashtable
    Private ivSequenceNodeMapping As Hashtable
    Private ivSeedNodeMapping As Hashtable
    ''' <summary>
    ''' Bound 2 gives three hashtables, one each for levels 0, 1 and 2, each keyed by a Short round
    ''' number; a level outside 0 to 2 throws IndexOutOfRangeException in every level accessor.
    ''' </summary>
    Private ivLevelRoundGamesCache(2) As Hashtable
    Private ivAssignableLevelRoundGamesCache(2) As Hashtable
    Private ivLevelRoundNodesCache(2) As Hashtable
    ''' <summary>
    ''' Set to True by every set and add method and reset only by initialize and clear, so clear can
    ''' skip all work when nothing has been stored since the last reset.
    ''' </summary>
    Private ivDirty As Boolean = False

    Sub New()
        initialize()
    End Sub

    ''' <summary>
    ''' Builds fresh containers; only the constructor calls it, while clear empties these same
    ''' instances with Clear instead of replacing them.
    ''' </summary>
    Private Sub initialize()
        ivAssignableRoundGamesCache = Nothing
        ivAllRoundGamesCache = Nothing
        ivPlaytimeRequiredCache = New Hashtable
        ivRelatedGameCache = New Hashtable
        ivRelatedTopGameCache = New Hashtable
        ivRelatedBottomGameCache = New Hashtable
        ivGameNodeMapping = New Hashtable
        ivSequenceNodeMapping = New Hashtable
        ivSeedNodeMapping = New Hashtable

        Dim i As Short
        '3 Levels ( 0, 1 and 2 )
        For i = 0 To ivLevelRoundGamesCache.Length - 1
            ivLevelRoundGamesCache(i) = New Hashtable
        Next

        For i = 0 To ivAssignableLevelRoundGamesCache.Length - 1
            ivAssignableLevelRoundGamesCache(i) = New Hashtable
        Next

        For i = 0 To ivLevelRoundNodesCache.Length - 1
            ivLevelRoundNodesCache(i) = New Hashtable
        Next

        ivDirty = False

    End Sub

    ''' <summary>
    ''' Does nothing unless something was stored since the last reset; for example, two calls in a
    ''' row do the work only once.
    ''' </summary>
    Public Sub clear()
        Dim i As Short

        If ivDirty Then
            ' The two whole-bracket collections are dropped rather than cleared, so
            ' hasAllRoundGames and hasAssignableRoundGames report them missing again.
            ivAssignableRoundGamesCache = Nothing
            ivAllRoundGamesCache = Nothing
            ivPlaytimeRequiredCache.Clear()
            ivRelatedGameCache.Clear()
            ivRelatedTopGameCache.Clear()
            ivRelatedBottomGameCache.Clear()
            ivGameNodeMapping.Clear()
            ivSequenceNodeMapping.Clear()
            ivSeedNodeMapping.Clear()

            For i = 0 To ivLevelRoundGamesCache.Length - 1
                ivLevelRoundGamesCache(i).Clear()
            Next

            For i = 0 To ivAssignableLevelRoundGamesCache.Length - 1
                ivAssignableLevelRoundGamesCache(i).Clear()
            Next

            For i = 0 To ivLevelRoundNodesCache.Length - 1
                ivLevelRoundNodesCache(i).Clear()
            Next

            ivDirty = False
        End If
    End Sub

    ''' <summary>
    ''' True once setAllRoundGames has stored a non-Nothing value; storing Nothing marks the cache
    ''' dirty but still reads as missing.
    ''' </summary>
    Public Function hasAllRoundGames() As Boolean
        Return Not ivAllRoundGamesCache Is Nothing
    End Function

    Public Function getAllRoundGames() As RoundGamesCollection
        Return ivAllRoundGamesCache
    End Function

    Public Sub setAllRoundGames(ByVal pRGC As RoundGamesCollection)
        ivAllRoundGamesCache = pRGC
        ivDirty = True
    End Sub

    Public Function hasAssignableRoundGames() As Boolean
        Return Not ivAssignableRoundGamesCache Is Nothing
    End Function

    Public Function getAssignableRoundGames() As RoundGamesCollection
        Return ivAssignableRoundGamesCache
    End Function

    'Store an instance of a candidate round selected for game assignment
    Public Sub setAssignableRoundGames(ByVal pRGC As RoundGamesCollection)
        ivAssignableRoundGamesCache = pRGC
        ivDirty = True
    End Sub

    Public Function hasSequenceNodeMapped(ByVal pSeq As Short) As Boolean
        Return ivSequenceNodeMapping.ContainsKey(pSeq)
    End Function

    Public Function getSequenceNodeMapping(ByVal pSeq As Short) As BracketNode
        ' Hashtable.Item yields Nothing for a missing key, so an unmapped sequence returns Nothing
        ' rather than throwing; use hasSequenceNodeMapped to tell it apart from a stored Nothing.
        Return CType(ivSequenceNodeMapping.Item(pSeq), BracketNode)
    End Function

    Public Sub addSequenceNodeMapping(ByVal pSeq As Short, ByVal pNode As BracketNode)
        ' Throws ArgumentException if this sequence is already mapped, so check
        ' hasSequenceNodeMapped first.
        ivSequenceNodeMapping.Add(pSeq, pNode)
        ivDirty = True
    End Sub

    Public Function hasSeedNodeMapped(ByVal pSeed As Short) As Boolean
        Return ivSeedNodeMapping.ContainsKey(pSeed)
    End Function

    Public Function getSeedNodeMapping(ByVal pSeed As Short) As BracketNode
        Return CType(ivSeedNodeMapping.Item(pSeed), BracketNode)
    End Function

    Public Sub addSeedNodeMapping(ByVal pSeed As Short, ByVal pNode As BracketNode)
        ivSeedNodeMapping.Add(pSeed, pNode)
        ivDirty = True
    End Sub
    Public Function hasGameNodeMapped(ByVal pGame As Game) As Boolean
        ' Passing Nothing throws NullReferenceException when getID is called; this applies to
        ' every Game-keyed method here.
        Return ivGameNodeMapping.ContainsKey(pGame.getID)
    End Function

    Public Function getGameNodeMapping(ByVal pGame As Game) As BracketNode
        Return CType(ivGameNodeMapping.Item(pGame.getID), BracketNode)
    End Function

    Public Sub addGameNodeMapping(ByVal pGame As Game, ByVal pNode As BracketNode)
        ivGameNodeMapping.Add(pGame.getID, pNode)
        ivDirty = True
    End Sub

    Public Function hasPlaytimeRequired(ByVal pNode As BracketNode) As Boolean
        Return ivPlaytimeRequiredCache.ContainsKey(pNode.getSequenceId)
    End Function

    Public Function getPlaytimeRequired(ByVal pNode As BracketNode) As Boolean
        ' A missing key yields Nothing, which converts to False, so an uncached node reads as not
        ' required; only hasPlaytimeRequired separates the two cases.
        Return ivPlaytimeRequiredCache.Item(pNode.getSequenceId)
    End Function

    Public Sub addPlaytimeRequired(ByVal pNode As BracketNode, ByVal pRequired As Boolean)
        ivPlaytimeRequiredCache.Add(pNode.getSequenceId(), pRequired)
        ivDirty = True
    End Sub

    Public Function hasAssignableLevelRoundGames(ByVal pLevel As Short, ByVal pRound As Short) As Boolean
        ' pLevel indexes the three-element array directly, and pRound is the key inside that
        ' level's table.
        Return ivAssignableLevelRoundGamesCache(pLevel).ContainsKey(pRound)
    End Function

    Public Function getAssignableLevelRoundGames(ByVal pLevel As Short, ByVal pRound As Short) As RoundGames
        Return CType(ivAssignableLevelRoundGamesCache(pLevel).Item(pRound), RoundGames)
    End Function

    Public Sub addAssignableLevelRoundGames(ByVal pLevel As Short, ByVal pRound As Short, ByVal pRoundGames As RoundGames)
        ivAssignableLevelRoundGamesCache(pLevel).Add(pRound, pRoundGames)
        ivDirty = True
    End Sub

    Public Function hasLevelRoundGames(ByVal pLevel As Short, ByVal pRound As Short) As Boolean
        Return ivLevelRoundGamesCache(pLevel).ContainsKey(pRound)
    End Function

    Public Function getLevelRoundGames(ByVal pLevel As Short, ByVal pRound As Short) As RoundGames
        Return CType(ivLevelRoundGamesCache(pLevel).Item(pRound), RoundGames)
    End Function

    Public Sub addLevelRoundGames(ByVal pLevel As Short, ByVal pRound As Short, ByVal pRoundGames As RoundGames)
        ivLevelRoundGamesCache(pLevel).Add(pRound, pRoundGames)
        ivDirty = True
    End Sub

    Public Function hasLevelRoundNodes(ByVal pLevel As Short, ByVal pRound As Short) As Boolean
        Return ivLevelRoundNodesCache(pLevel).ContainsKey(pRound)
    End Function

    ''' <summary>
    ''' Returns the stored ArrayList itself, so any changes a caller makes to it show up in later
    ''' lookups until clear runs.
    ''' </summary>
    Public Function getLevelRoundNodes(ByVal pLevel As Short, ByVal pRound As Short) As ArrayList
        Return CType(ivLevelRoundNodesCache(pLevel).Item(pRound), ArrayList)
    End Function

    Public Sub addLevelRoundNodes(ByVal pLevel As Short, ByVal pRound As Short, ByVal pRoundNodes As ArrayList)
        ivLevelRoundNodesCache(pLevel).Add(pRound, pRoundNodes)
        ivDirty = True
    End Sub

    Public Function hasRelatedGames(ByVal pGame As Game) As Boolean
        Return ivRelatedGameCache.ContainsKey(pGame.getID)
    End Function

    Public Function getRelatedGames(ByVal pGame As Game) As RoundGamesCollection
        Return CType(ivRelatedGameCache.Item(pGame.getID), RoundGamesCollection)
    End Function

    ''' <summary>
    ''' The related, related-top and related-bottom caches are independent tables, so filling one
    ''' does not make the others report a hit.
    ''' </summary>
    Public Sub addRelatedGames(ByVal pGame As Game, ByVal pRGC As RoundGamesCollection)
        ivRelatedGameCache.Add(pGame.getID, pRGC)
        ivDirty = True
    End Sub

    Public Function hasRelatedTopGames(ByVal pGame As Game) As Boolean
        Return ivRelatedTopGameCache.ContainsKey(pGame.getID)
    End Function

    Public Function getRelatedTopGames(ByVal pGame As Game) As RoundGamesCollection
        Return CType(ivRelatedTopGameCache.Item(pGame.getID), RoundGamesCollection)
    End Function

    Public Sub addRelatedTopGames(ByVal pGame As Game, ByVal pRGC As RoundGamesCollection)
        ivRelatedTopGameCache.Add(pGame.getID, pRGC)
        ivDirty = True
    End Sub

    Public Function hasRelatedBottomGames(ByVal pGame As Game) As Boolean
        Return ivRelatedBottomGameCache.ContainsKey(pGame.getID)
    End Function

    Public Function getRelatedBottomGames(ByVal pGame As Game) As RoundGamesCollection
        Return CType(ivRelatedBottomGameCache.Item(pGame.getID), RoundGamesCollection)
    End Function

    Public Sub addRelatedBottomGames(ByVal pGame As Game, ByVal pRGC As RoundGamesCollection)
        ivRelatedBottomGameCache.Add(pGame.getID, pRGC)
        ivDirty = True
    End Sub

End Class

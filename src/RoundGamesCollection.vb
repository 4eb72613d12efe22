Public Class RoundGamesCollection : Inherits CollectionBase
  ''' <summary>
  ''' Largest round number seen by add. It only grows. The round loops in the add overload,
  ''' getGamesByAssignedTeam and hasGame run from 1 up to it, so an entry with a higher number is
  ''' never visited by them.
  ''' </summary>
  Private ivHighestRound As Short = 0
  Private ivHighestLevel As Short
  Private ivDivision As Division

  'Peformance caches
  Private ivTypeRoundGamesCache As Hashtable()
  ''' <summary>
  ''' Maps a round number to the ArrayList that getAllGames(round) built for it. That same list
  ''' instance is handed back on later calls.
  ''' </summary>
  Private ivGamesInRoundCache As Hashtable
  ''' <summary>
  ''' One Hashtable per round type, keyed by team ID, each value a RoundGamesCollection.
  ''' </summary>
  Private ivTeamTypeRGCCache As Hashtable()

  Public Sub New(ByVal pDivision As Division)
    ivDivision = pDivision
    ' The cache tables must exist before the first lookup, because the has and get helpers index
    ' into them without checking for Nothing.
    Me.clearPerformanceCaches()
  End Sub


  Public Function getDivision() As Division
    Return ivDivision
  End Function


  ''' <summary>
  ''' Merges by round number and type. When an entry matches, a new RoundGames replaces it: it holds
  ''' the old games followed by the new ones, with duplicate game IDs dropped. Example: a round 2
  ''' pool entry holding games 5 and 6, plus an added round 2 pool holding 6 and 7, becomes one
  ''' entry with 5, 6 and 7.
  ''' </summary>
  Public Sub add(ByVal pRoundGames As RoundGames)
    If pRoundGames IsNot Nothing Then
      If pRoundGames.RoundNumber > ivHighestRound Then
        ivHighestRound = pRoundGames.RoundNumber
      End If
      'if the same round number and rounds type exist, then add to that roundgames
      'otherwise just create a new roundgames
      Dim lIndex As Short = -1
      Dim lCount As Short = 0
      Do While lCount < Me.Count And lIndex < 0
        If CBool(pRoundGames.RoundNumber = Me.List.Item(lCount).RoundNumber And UtilityFunctions.isSameRoundType(pRoundGames.RoundType, Me.List.Item(lCount).RoundType)) Then
          lIndex = lCount
        Else
          lCount += 1
        End If
      Loop
      If lIndex >= 0 Then
        Dim lRGames As New RoundGames(ivDivision)
        lRGames.RoundNumber = pRoundGames.RoundNumber
        lRGames.RoundType = pRoundGames.RoundType
        ' The search loop stops without incrementing once it finds a match, so lCount equals
        ' lIndex here and points at the matching entry.
        lRGames.copyGames(CType(Me.List.Item(lCount), RoundGames))
        lRGames.copyGames(pRoundGames)
        ' Removing the old entry and appending the merged one moves it to the end of the list.
        ' List order therefore follows when a round and type was last added, not the round number,
        ' and getAllGames returns games in that order.
        Me.List.RemoveAt(lCount)
        Me.List.Add(lRGames)
      Else
        ' With no match, the caller's own instance is stored, so later changes made to it through
        ' the caller also show up in this collection.
        Me.List.Add(pRoundGames)
      End If

    End If
    ' Runs even when Nothing was passed. Every cached lookup is dropped, because any add can
    ' change what a round and type lookup or a round listing returns.
    Me.clearPerformanceCaches()
  End Sub


  ''' <summary>
  ''' Copies only the winners, pool and consolation entries, for rounds 1 up to the source's highest
  ''' round; other round types are not carried over. getRoundGames returns an empty RoundGames for a
  ''' missing round and type, and add stores it, so this collection can gain empty entries.
  ''' </summary>
  Public Sub add(ByVal pRoundGamesCollection As RoundGamesCollection)
    Dim lCount As Short
    Dim lRoundGC As New RoundGamesCollection(ivDivision)
    For lCount = 1 To pRoundGamesCollection.getHighestRound
      Me.add(pRoundGamesCollection.getRoundGames(lCount, ROUND_TYPE.WINNERS_BRACKET))
      Me.add(pRoundGamesCollection.getRoundGames(lCount, ROUND_TYPE.POOL))
      Me.add(pRoundGamesCollection.getRoundGames(lCount, ROUND_TYPE.CONSOLATION_BRACKET))
    Next
  End Sub


  Public Function getHighestRound() As Short
    Return ivHighestRound
  End Function


  ''' <summary>
  ''' Get The RoundGames for specifed round and type
  ''' </summary>
  ''' <param name="pRoundNum"></param>
  ''' <param name="pRoundType"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function getRoundGames(ByVal pRoundNum As Short, ByVal pRoundType As ROUND_TYPE) As RoundGames
    Dim lIndex As Short
    Dim lFound As Boolean
    Dim lRGames As New RoundGames(ivDivision)
    ' Results are cached per type and round, empty results included, so a round and type is
    ' scanned only once until the next add clears the caches.
    If hasTypeRoundGamesCached(pRoundType, pRoundNum) = False Then
      lIndex = 0
      lFound = False
      lRGames.RoundNumber = pRoundNum
      lRGames.RoundType = pRoundType
      Do While lIndex < Me.Count And lFound = False
        If pRoundNum = Me.List.Item(lIndex).RoundNumber And UtilityFunctions.isSameRoundType(pRoundType, Me.List.Item(lIndex).RoundType) Then
          ' For the omnilevel type the loop does not stop at the first match. It merges the games
          ' of every entry that isSameRoundType accepts into the fresh RoundGames, deduplicated by
          ' game ID.
          If pRoundType = ROUND_TYPE.OMNILEVEL_BRACKET Then 'If Omnilevel the combine allgames into 1 set
            lRGames.copyGames(CType(Me.List.Item(lIndex), RoundGames))
          Else
            ' Other types return the stored entry itself rather than a copy. Adding games to the
            ' result therefore changes this collection, and the caches are not cleared.
            lRGames = CType(Me.List.Item(lIndex), RoundGames)
            lFound = True
          End If
        End If
        lIndex += 1
      Loop
      ' If nothing matched, the empty RoundGames that carries the requested round and type is what
      ' gets cached and returned.
      Me.addToTypeRoundGamesCache(pRoundType, pRoundNum, lRGames)
    Else
      lRGames = getTypeRoundGamesCache(pRoundType, pRoundNum)
    End If
    Return lRGames
  End Function


  ''' <summary>
  ''' Returns All games recogardless of type for a given round
  ''' </summary>
  ''' <param name="pRoundNum"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function getAllGames(ByVal pRoundNum As Short) As ArrayList
    Dim lGame As Game
    Dim lGames As New ArrayList
    ' The list is cached per round number. The same ArrayList instance is returned on every later
    ' call until the next add.
    If Me.hasGamesInRoundCached(pRoundNum) = False Then
      Dim lRoundGames As RoundGames
      ' Every entry with this round number counts, whatever its type. A game held in two entries
      ' of different types is therefore listed twice.
      For Each lRoundGames In List
        If pRoundNum = lRoundGames.RoundNumber Then
          For Each lGame In lRoundGames
            lGames.Add(lGame)
          Next
        End If
      Next
      Me.addToGamesInRoundCache(pRoundNum, lGames)
    Else
      lGames = Me.getGamesInRoundCache(pRoundNum)
    End If
    Return lGames
  End Function


  ''' <summary>
  ''' Returns All games
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function getAllGames() As ArrayList
    Dim lGames As New ArrayList
    Dim lRoundGames As RoundGames
    For Each lRoundGames In List
      ' AddRange accepts a RoundGames because it is a CollectionBase and so an ICollection. This
      ' overload is not cached and builds a new list on each call.
      lGames.AddRange(lRoundGames)
    Next
    Return lGames
  End Function


  ''' <summary>
  ''' Returns one entry per round from 1 to the highest round. Each entry holds only the games of
  ''' pType whose home or away team has the same ID as pTeam. A round with no such game still gets
  ''' an empty entry.
  ''' </summary>
  Public Function getGamesByAssignedTeam(ByVal pTeam As Team, ByVal pType As ROUND_TYPE) As RoundGamesCollection
    Dim lCount As Short
    Dim lRoundGC As New RoundGamesCollection(ivDivision)
    For lCount = 1 To Me.getHighestRound
      Dim lReturnRG As RoundGames
      ' Going through getRoundGames fills this collection's type cache as a side effect.
      Dim lRoundGames As RoundGames = Me.getRoundGames(lCount, pType)

      lReturnRG = New RoundGames(ivDivision)
      lReturnRG.RoundNumber = lCount
      lReturnRG.RoundType = pType
      Dim lGame As Game
      For Each lGame In lRoundGames
        If lGame.getAwayTeam.getID = pTeam.getID Or lGame.getHomeTeam.getID = pTeam.getID Then
          lReturnRG.add(lGame)
        End If
      Next
      ' Each round number occurs once in lRoundGC, so this add never merges; it only appends.
      lRoundGC.add(lReturnRG)
    Next
    Return lRoundGC
  End Function


  ''' <summary>
  ''' Determines if the given game is actually part of the roundgame collection
  ''' in any round or type of games
  ''' </summary>
  ''' <param name="pGame"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function hasGame(ByVal pGame As Game) As Boolean
    ' Only the winners, consolation and pool types are searched, in that order, stopping at the
    ' first type that has the game. Games are matched by ID.
    Dim lFound As Boolean = hasGame(pGame, ROUND_TYPE.WINNERS_BRACKET)
    If lFound = False Then
      lFound = hasGame(pGame, ROUND_TYPE.CONSOLATION_BRACKET)
      If lFound = False Then
        lFound = hasGame(pGame, ROUND_TYPE.POOL)
      End If
    End If
    Return lFound
  End Function


  Public Function hasPoolGames(ByVal pRound As Short) As Boolean
    Return Me.hasTypeofGame(pRound, ROUND_TYPE.POOL)
  End Function


  Public Function hasWinBracketGames(ByVal pRound As Short) As Boolean
    Return Me.hasTypeofGame(pRound, ROUND_TYPE.WINNERS_BRACKET)
  End Function


  Public Function hasConsolationBracketGames(ByVal pRound As Short) As Boolean
    Return Me.hasTypeofGame(pRound, ROUND_TYPE.CONSOLATION_BRACKET)
  End Function


  Private Function hasTypeofGame(ByVal pRound As Short, ByVal pType As ROUND_TYPE) As Boolean
    ' Goes through getRoundGames, so asking about a round and type with no entry caches an empty
    ' result for it.
    Return Me.getRoundGames(pRound, pType).Count >= 1
  End Function

  Private Function hasGame(ByVal pGame As Game, ByVal pType As ROUND_TYPE) As Boolean
    Dim lRound As Short
    Dim lFound As Boolean = False
    For lRound = 1 To Me.getHighestRound And Not lFound
      Dim lRGames As RoundGames = Me.getRoundGames(lRound, pType)
      Dim lGame As Game
      ' The inner loop scans every game of the round even after a match has been found.
      For Each lGame In lRGames
        If lGame.getID = pGame.getID Then
          lFound = True
        End If
      Next
    Next
    Return lFound
  End Function


  ''' <summary>
  ''' Clears the performance caches
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub clearPerformanceCaches()
    'Performance Caching Clear
    ivGamesInRoundCache = New Hashtable
    ' Each per-type array gets a fresh Hashtable in slots 0 to 4, indexed by Int of the round type
    ' value. Every previously cached object is discarded.
    ReDim ivTypeRoundGamesCache(5)
    Dim lType As Short
    For lType = 0 To 4
      ivTypeRoundGamesCache(lType) = New Hashtable
    Next
    ReDim ivTeamTypeRGCCache(5)
    For lType = 0 To 4
      ivTeamTypeRGCCache(lType) = New Hashtable
    Next
  End Sub


  Private Function hasTeamTypeRGCCached(ByVal pRoundType As ROUND_TYPE, ByVal pTeam As Team) As Boolean
    ' Team caches are keyed by team ID, so two Team objects with the same ID share one entry.
    Return ivTeamTypeRGCCache(Int(pRoundType)).ContainsKey(pTeam.getID)
  End Function


  Private Function getTeamTypeRGCCache(ByVal pRoundType As ROUND_TYPE, ByVal pTeam As Team) As RoundGamesCollection
    Return CType(ivTeamTypeRGCCache(Int(pRoundType)).Item(pTeam.getID), RoundGamesCollection)
  End Function


  Private Sub addToTeamTypeRGCCache(ByVal pRoundType As ROUND_TYPE, ByVal pTeam As Team, ByVal pRGC As RoundGamesCollection)
    ' Hashtable.Add throws on an existing key, so a caller must check hasTeamTypeRGCCached first.
    ivTeamTypeRGCCache(Int(pRoundType)).Add(pTeam.getID, pRGC)
  End Sub


  Private Function hasTypeRoundGamesCached(ByVal pRoundType As ROUND_TYPE, ByVal pRound As Short) As Boolean
    ' Keyed by round number within the table for that round type.
    Return ivTypeRoundGamesCache(Int(pRoundType)).ContainsKey(pRound)
  End Function


  Private Function getTypeRoundGamesCache(ByVal pRoundType As ROUND_TYPE, ByVal pRound As Short) As RoundGames
    Return CType(ivTypeRoundGamesCache(Int(pRoundType)).Item(pRound), RoundGames)
  End Function


  Private Sub addToTypeRoundGamesCache(ByVal pRoundType As ROUND_TYPE, ByVal pRound As Short, ByVal pRoundGames As RoundGames)
    ' Hashtable.Add throws on an existing key; getRoundGames checks hasTypeRoundGamesCached first,
    ' so each key is added once.
    ivTypeRoundGamesCache(Int(pRoundType)).Add(pRound, pRoundGames)
  End Sub


  Private Function hasGamesInRoundCached(ByVal pRound As Short) As Boolean
    Return ivGamesInRoundCache.ContainsKey(pRound)
  End Function


  Private Function getGamesInRoundCache(ByVal pRound As Short) As ArrayList
    Return CType(ivGamesInRoundCache(pRound), ArrayList)
  End Function


  Private Sub addToGamesInRoundCache(ByVal pRound As Short, ByVal pGames As ArrayList)
    ' getAllGames checks hasGamesInRoundCached before calling this, so a round number is never
    ' added twice.
    ivGamesInRoundCache.Add(pRound, pGames)
  End Sub

End Class

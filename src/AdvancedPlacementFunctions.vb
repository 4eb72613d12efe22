Friend Module AdvancedPlacementFunctions

  ''' <summary>
  ''' For each pool round from 1 to the highest, hands the round to exhaustAllSwapLevels only when
  ''' some of its games are still unplaced, so fully placed rounds are left untouched.
  ''' </summary>
  Sub doSwapPoolPlacement(ByVal pRoundGamesCollection As RoundGamesCollection, ByVal pPlacementStats As GamePlacementStats)
    Dim lRoundIndex As Short
    Dim lRoundGames As RoundGames

    For lRoundIndex = 1 To pRoundGamesCollection.getHighestRound()
      lRoundGames = pRoundGamesCollection.getRoundGames(lRoundIndex, ROUND_TYPE.POOL)
      If lRoundGames.hasUnscheduledGames Then
        exhaustAllSwapLevels(lRoundGames, pPlacementStats)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Places each unplaced pool game, round by round, into the first slot the locator offers for
  ''' it; a game with no available slot stays unplaced, which leaves it for doSwapPoolPlacement.
  ''' The phase counters only report progress.
  ''' </summary>
  Sub doQuickPoolPlacement(ByVal pRoundGamesCollection As RoundGamesCollection, ByVal pPlacementStats As GamePlacementStats)
    Dim lSlotLocator As New TimeSlotLocator(pRoundGamesCollection.getDivision)
    Dim lRoundIndex As Short
    Dim lGame As Game
    Dim lGameList As ArrayList
    Dim lAvailableSlots As Collection

    For lRoundIndex = 1 To pRoundGamesCollection.getHighestRound()
      lGameList = shuffleGames(pRoundGamesCollection.getRoundGames(lRoundIndex, ROUND_TYPE.POOL))
      pPlacementStats.incrementPhaseMinor()
      For Each lGame In lGameList
        If Not lGame.isScheduled() Then
          pPlacementStats.incrementPhaseMinor()
          lAvailableSlots = lSlotLocator.getAvailableSlotsForGame(lGame, lRoundIndex, ROUND_TYPE.POOL)
          pPlacementStats.incrementPhaseMinor()

          If lAvailableSlots.Count > 0 Then
            ' Collection is 1-based, so Item(1) is the first available slot.
            lGame.setTimeSlot(CType(lAvailableSlots.Item(1), TimeSlot))
          End If
        End If
      Next
      pPlacementStats.incrementPhaseMajor()
    Next

  End Sub

  ''' <summary>
  ''' For each round, places winners-bracket games before consolation games, so winners games
  ''' claim slots first; each unplaced game gets the slot recommendFieldBalancedSlot picks from
  ''' the available ones, and a swap pass follows whenever games of that bracket remain unplaced.
  ''' </summary>
  Sub doBracketPlacement(ByVal pRoundGamesCollection As RoundGamesCollection, ByVal pPlacementStats As GamePlacementStats)
    Dim lSlotLocator As New TimeSlotLocator(pRoundGamesCollection.getDivision)
    Dim lRoundGames As RoundGames
    Dim lRoundIndex As Short
    Dim lGame As Game

    For lRoundIndex = 1 To pRoundGamesCollection.getHighestRound()
      lRoundGames = pRoundGamesCollection.getRoundGames(lRoundIndex, ROUND_TYPE.WINNERS_BRACKET)
      pPlacementStats.incrementPhaseMinor()
      For Each lGame In lRoundGames
        If Not lGame.isScheduled() Then
          pPlacementStats.incrementPhaseMinor()
          lGame.setTimeSlot(recommendFieldBalancedSlot(lGame, lSlotLocator.getAvailableSlotsForGame(lGame, lRoundIndex, ROUND_TYPE.WINNERS_BRACKET), pRoundGamesCollection.getDivision))
        End If
      Next
      If lRoundGames.hasUnscheduledGames Then
        pPlacementStats.incrementPhaseMinor()
        exhaustAllSwapLevels(lRoundGames, pPlacementStats)
      End If

      pPlacementStats.incrementPhaseMinor()
      ' Consolation games of this round are placed only after the winners swap pass, so they
      ' choose among the slots left over.
      lRoundGames = pRoundGamesCollection.getRoundGames(lRoundIndex, ROUND_TYPE.CONSOLATION_BRACKET)
      For Each lGame In lRoundGames
        If Not lGame.isScheduled() Then
          pPlacementStats.incrementPhaseMinor()
          lGame.setTimeSlot(recommendFieldBalancedSlot(lGame, lSlotLocator.getAvailableSlotsForGame(lGame, lRoundIndex, ROUND_TYPE.CONSOLATION_BRACKET), pRoundGamesCollection.getDivision))
        End If
      Next
      If lRoundGames.hasUnscheduledGames Then
        pPlacementStats.incrementPhaseMinor()
        exhaustAllSwapLevels(lRoundGames, pPlacementStats)
      End If
      pPlacementStats.incrementPhaseMajor()
    Next

  End Sub


End Module

''' <summary>
''' Reads a tab-separated league scheduler text file with the VB file functions; each public routine
''' opens the file on its own free file number and closes it before returning, so they can be called
''' in any order.
''' </summary>
Module LUSA_Importer
    ''' <summary>
    ''' Reads only the first field with Input, which stops at a comma or line break; the result is
    ''' True only on an exact, case-sensitive match with the header text, and any other value also
    ''' shows a message box to the user.
    ''' </summary>
    Public Function isValidLUSAFile(ByVal pLUSAFile As String) As Boolean
        Dim lFreeFile As Short = FreeFile()
        Dim lInputString As String
        FileOpen(lFreeFile, pLUSAFile, OpenMode.Input)
        Input(lFreeFile, lInputString)
        If lInputString.Equals("Format LUSA1.4") Then
            isValidLUSAFile = True
        Else
            MsgBox("This file is not in a valid Sports Scheduler 2003 format.")
            isValidLUSAFile = False
        End If
        FileClose(lFreeFile)
    End Function

    ''' <summary>
    ''' Does not check the header: the first Input call skips it and the second field is taken as
    ''' the league name, with blank or whitespace-only names replaced by a placeholder.
    ''' </summary>
    Public Function getLeagueName(ByVal pLUSAFile As String) As String
        Dim lFreeFile As Short = FreeFile()
        Dim lInputString As String
        FileOpen(lFreeFile, pLUSAFile, OpenMode.Input)
        Input(lFreeFile, lInputString)
        Input(lFreeFile, lInputString)
        If lInputString.Trim = "" Then lInputString = "[unnamed league]"
        FileClose(lFreeFile)
        getLeagueName = lInputString
    End Function

    ''' <summary>
    ''' Each division becomes a new division on ivTournament with its own team collection and is
    ''' marked dirty; plain and split divisions both end with teams whose seed and ID are the same
    ''' number.
    ''' </summary>
    Public Sub doImport(ByVal pLUSAFile As String)
        Dim lFreeFile As Short = FreeFile()
        Dim lInputString As String
        FileOpen(lFreeFile, pLUSAFile, OpenMode.Input)
        Try

        'First, find where the division records are (in most LUSA files, thre should be only one - division zero)
        Input(lFreeFile, lInputString)
        ' Markers are matched with Input, which reads one comma- or line-delimited field at a
        ' time; if the marker is never found the loop stops at end of file and the loop below does
        ' nothing.
        Do Until lInputString.Equals("*DIV_RECORDS*") Or EOF(lFreeFile) = True
            Input(lFreeFile, lInputString)
        Loop

        'Now import the division records
        Dim lLine As Short
        Dim lConfNum As Short
        Dim lLineSegments() As String
        Dim lDone As Boolean
        Dim lDivision As Division
        Dim lTeam As Team
        Dim lFinishedWithConference As Boolean
        Dim lConferences As Collection
        Dim lConference As TeamCollection
        Do Until EOF(lFreeFile) = True
            Input(lFreeFile, lInputString)

            'If we are at a regular division (no conferences)...
            If lInputString.Trim.Equals("*BEGIN_DIV*") Then
                ' LineInput reads the whole line, so division names may contain commas that Input
                ' would split on.
                lInputString = LineInput(lFreeFile)  'This should be the division name
                lDivision = ivTournament.createDivision()
                lDivision.Name = lInputString
                lDivision.setTeamCollection(New TeamCollection(lDivision))
                lDivision.setDirty(True)

                'Now, read the lines under the division name...
                lDone = False
                lLine = 1
                Do
                    lInputString = LineInput(lFreeFile)
                    'See if we have found the end of the division...
                    If lInputString.Trim.Equals("*END_DIV*") Then
                        lDone = True
                    Else
                        ' Only the first tab-separated segment, the team name, is kept; the rest
                        ' of the line is ignored.
                        lLineSegments = lInputString.Split(Chr(9)) 'Split it into seg #1, #2, #3 and #4 (top team, #5 = bottom team)
                        lTeam = New Team()
                        ' Seed and ID come from the team's 1-based line position in the division,
                        ' so the first team listed is seed 1.
                        lTeam.Seed = lLine
                        lTeam.setID(lTeam.Seed)
                        lTeam.Name = lLineSegments(0)
                        lDivision.getTeamCollection().addExistingTeam(lTeam)
                    End If
                    lLine = lLine + 1
                Loop Until lDone = True
                'If we have a division with conferences...
            ElseIf lInputString.Trim.Equals("*BEGIN_SPLIT_DIV*") Then
                lInputString = LineInput(lFreeFile) 'This should be the division name
                lDivision = ivTournament.createDivision()
                lDivision.Name = lInputString
                lDivision.setTeamCollection(New TeamCollection(lDivision))
                lDivision.setDirty(True)

                ' Conferences are gathered first and merged after the end marker, because final
                ' seeds depend on how many conferences the division has.
                lConferences = New Collection()
                'Now, read the lines under the division name...
                lDone = False
                lConfNum = 0
                Do
                    lInputString = LineInput(lFreeFile)
                    'See if we have found the end of the division...
                    If lInputString.Trim.Equals("*END_SPLIT_DIV*") Then
                        lDone = True
                    Else
                        'If we have found the start of a new conference...
                        If lInputString.Trim.Equals("*BEGIN_CONF*") Then
                            lInputString = LineInput(lFreeFile) 'This should be the conference name...
                            'Now, lets add the teams from the conference...
                            lConference = New TeamCollection(lDivision)
                            lFinishedWithConference = False
                            ' Seeds restart at 1 in each conference; the final division seed is
                            ' derived from them below.
                            lLine = 1
                            Do
                                lInputString = LineInput(lFreeFile)
                                'See if we have found the end of the conference...
                                If lInputString.Trim.Equals("*END_CONF*") Then
                                    lFinishedWithConference = True
                                Else
                                    lLineSegments = lInputString.Split(Chr(9))  'Split it into seg #1, #2, #3 and #4 (top team, #5 = bottom team)
                                    lTeam = New Team()
                                    lTeam.Seed = lLine
                                    lTeam.Name = lLineSegments(0)
                                    lConference.addExistingTeam(lTeam)
                                    lLine = lLine + 1
                                End If
                            Loop Until lFinishedWithConference = True
                            lConfNum = lConfNum + 1

                            ' The key is the conference's 1-based ordinal as a string, which is what
                            ' the merge loop looks up to visit conferences in file order.
                            lConferences.Add(lConference, CStr(lConfNum) & "")
                        End If
                    End If
                Loop Until lDone = True

                'Now, add the teams from each conference to the division, in sorted order...
                For lConfNum = 1 To lConferences.Count
                    lConference = lConferences(CStr(lConfNum) & "")
                    For Each lTeam In lConference
                        ' Interleaves conferences by rank: with 2 conferences, conference 1's seed
                        ' 1 becomes 1, conference 2's seed 1 becomes 2, conference 1's seed 2
                        ' becomes (1*2)+1 = 3, and so on.
                        lTeam.Seed = (((lTeam.Seed - 1) * lConferences.Count) + lConfNum)
                        lTeam.setID(lTeam.Seed)
                        lDivision.getTeamCollection().addExistingTeam(lTeam)
                    Next
                Next

            End If

        Loop

        'Finally, the last line shows the level of competition in each division... (it is stored internally as a string)
        '  We don't need to use this.

        Finally
            FileClose(lFreeFile)
        End Try
    End Sub
End Module
''' <summary>
''' Shared placement helpers: swap-based repair of unplaced games, first-fit slot filling, a
''' deterministic game reordering, field balancing and checks on placed pool games.
''' </summary>
Module CommonPlacementFunctions
    ''' <summary>
    ''' Selects the repair step in genericSwap: LIGHT hands a placed game's slot to an unplaced
    ''' game, MOVE moves another placed game into that slot.
    ''' </summary>
    Enum SWAP_TYPE
        LIGHT = 0
        MOVE = 1
    End Enum

    ''' <summary>
    ''' Only pool rounds are checked; for every division team, its scheduled games across all rounds
    ''' of its pool are gathered, and the team gets one message box if any of them shares a day with
    ''' enough other games to exceed the division's pool-play daily maximum. Returns True if any team was
    ''' flagged.
    ''' </summary>
    Public Function checkForMaxPoolGamesViolation(ByVal pGames As RoundGames) As Boolean
        Dim lHitViolation As Boolean = False
        Dim lViolatesMaxPoolGamesPerDay As Boolean = False
        Dim lPool As Pool
        Dim lTeam As Team
        Dim lRoundGames As RoundGames
        Dim lGame As Game
        Dim lNumGamesOnSameDay As Short
        Dim lGame2 As Game

        If pGames.RoundType = ROUND_TYPE.POOL Then
            For Each lTeam In pGames.getDivision().getTeamCollection()
                lViolatesMaxPoolGamesPerDay = False
                Dim lCol As Collection = New Collection
                lPool = pGames.getDivision().getPoolManager().getPool(lTeam)

                For Each lRoundGames In pGames.getDivision().getPoolManager().getPool(lTeam).getRoundGamesCollection()
                    For Each lGame In lRoundGames
                        ' Games without a time slot or without both teams set are skipped, since
                        ' they cannot be tied to a team's day.
                        If lGame.isScheduled And lGame.getHomeTeam() IsNot Nothing And lGame.getAwayTeam() IsNot Nothing Then
                            If lGame.getHomeTeam().getID() = lTeam.getID Or lGame.getAwayTeam().getID() = lTeam.getID Then
                                lCol.Add(lGame)
                            End If

                        End If
                    Next
                Next

                For Each lGame In lCol
                    ' The count excludes the game itself, so it is compared as "other games on the
                    ' same day": with a limit of 2, a team with three games on one day gives each
                    ' game a count of 2 and is flagged.
                    lNumGamesOnSameDay = 0
                    For Each lGame2 In lCol
                        If lGame.getID() <> lGame2.getID() Then
                            If isSameDay(lGame.getTimeSlot(), lGame2.getTimeSlot()) Then
                                lNumGamesOnSameDay = lNumGamesOnSameDay + 1
                            End If
                        End If
                    Next
                    If lNumGamesOnSameDay >= pGames.getDivision().getPlacementConstraints.getPoolPlayMaxGamesPerDay() Then
                        lViolatesMaxPoolGamesPerDay = True
                        lHitViolation = True
                    End If
                Next

                If lViolatesMaxPoolGamesPerDay Then
                    MsgBox(lTeam.Name & " exceeds max games per day")
                End If
            Next
        End If
        Return lHitViolation
    End Function
    'This sub clears the time slot of every game in the collection...
    Public Sub unscheduleGames(ByVal pGameCollection As RoundGamesCollection)
        Dim lRound As Short
        Dim lGame As Game

        ' Rounds are walked from 1 through the highest round, clearing the winners, consolation
        ' and pool games at each one.
        For lRound = 1 To pGameCollection.getHighestRound()

            For Each lGame In pGameCollection.getRoundGames(lRound, ROUND_TYPE.WINNERS_BRACKET)
                lGame.setTimeSlot(Nothing)
            Next

            For Each lGame In pGameCollection.getRoundGames(lRound, ROUND_TYPE.CONSOLATION_BRACKET)
                lGame.setTimeSlot(Nothing)
            Next

            For Each lGame In pGameCollection.getRoundGames(lRound, ROUND_TYPE.POOL)
                lGame.setTimeSlot(Nothing)
            Next

        Next
    End Sub
    'This function returns the placement results for each game that doesn't have a place
    Public Function getUnscheduledGamePlacementResults(ByVal pRoundGamesCollection As RoundGamesCollection)
        ' One TimeSlotLocator serves every lookup; within each round results are merged in pool,
        ' winners bracket, then consolation order. An empty collection means every game has a
        ' slot.
        Dim lCol As Collection = New Collection()
        Dim lGame As Game
        Dim lRound As Short
        Dim lTimeSlotLocator As TimeSlotLocator = New TimeSlotLocator(pRoundGamesCollection.getDivision())

        For lRound = 1 To pRoundGamesCollection.getHighestRound()
            For Each lGame In pRoundGamesCollection.getRoundGames(lRound, ROUND_TYPE.POOL)
                If lGame.isScheduled() = False Then
                    mergeCollections(lCol, lTimeSlotLocator.getPlacementResultsForGame(lGame, lRound, ROUND_TYPE.POOL))
                End If
            Next

            For Each lGame In pRoundGamesCollection.getRoundGames(lRound, ROUND_TYPE.WINNERS_BRACKET)
                If lGame.isScheduled() = False Then
                    mergeCollections(lCol, lTimeSlotLocator.getPlacementResultsForGame(lGame, lRound, ROUND_TYPE.WINNERS_BRACKET))
                End If
            Next

            For Each lGame In pRoundGamesCollection.getRoundGames(lRound, ROUND_TYPE.CONSOLATION_BRACKET)
                If lGame.isScheduled() = False Then
                    mergeCollections(lCol, lTimeSlotLocator.getPlacementResultsForGame(lGame, lRound, ROUND_TYPE.CONSOLATION_BRACKET))
                End If
            Next
        Next

        Return lCol
    End Function
    ''' <summary>
    ''' Returns Nothing when no slots are given and the only slot when there is one; otherwise it
    ''' counts the fields already used by the game's scheduled related games, excluding the game
    ''' itself, and lets FieldUsageAnalyzer pick the slot on the least-used field.
    ''' </summary>
    Public Function recommendFieldBalancedSlot(ByVal pGame As Game, ByVal pTimeSlots As Collection, ByVal pDivision As Division) As TimeSlot
        Dim lUsageAnalyzer As FieldUsageAnalyzer
        Dim lTmpGame As Game
        recommendFieldBalancedSlot = Nothing
        If pTimeSlots.Count > 1 Then
            lUsageAnalyzer = New FieldUsageAnalyzer()
            Dim lRecGames As RoundGamesCollection = pDivision.GameGetter.getAllRelatedGames(pGame)
            For Each lGames As RoundGames In lRecGames
                For Each lTmpGame In lGames
                    If lTmpGame.isScheduled And pGame.getID() <> lTmpGame.getID Then
                        lUsageAnalyzer.useField(lTmpGame.getTimeSlot().getField)
                    End If
                Next
            Next
            recommendFieldBalancedSlot = lUsageAnalyzer.getLeastUsedFieldSlot(pTimeSlots)

        ElseIf pTimeSlots.Count = 1 Then
            recommendFieldBalancedSlot = pTimeSlots.Item(1)
        End If
    End Function
    ''' <summary>
    ''' Starts the recursion at the array's highest index, so the lower swap levels are run to
    ''' exhaustion before the level above them is tried.
    ''' </summary>
    Public Function exhaustAllSwapLevels(ByVal pGames As RoundGames, ByVal pPlacementStats As GamePlacementStats)
        Dim lSwapLevels(2) As SWAP_TYPE
        lSwapLevels(0) = SWAP_TYPE.LIGHT
        lSwapLevels(1) = SWAP_TYPE.MOVE
        exhaustSwapLevels(pGames, pPlacementStats, lSwapLevels, lSwapLevels.Length - 1)
    End Function
    ''' <summary>
    ''' Each pass first recurses one level lower, then runs one swap at the current level, repeating
    ''' while swaps succeed and games remain unplaced. Because the ByVal index is lowered in place,
    ''' later passes in the same call recurse and swap at the lowered level, down to pSwapLevels(0).
    ''' </summary>
    Public Function exhaustSwapLevels(ByVal pGames As RoundGames, ByVal pPlacementStats As GamePlacementStats, ByVal pSwapLevels() As SWAP_TYPE, ByVal pTopSwapLevelIndex As Short)
        Dim lSwapMadeAtSwapLevel As Boolean = False
        Do
            If pTopSwapLevelIndex > 0 Then
                pTopSwapLevelIndex = pTopSwapLevelIndex - 1
                Call exhaustSwapLevels(pGames, pPlacementStats, pSwapLevels, pTopSwapLevelIndex)
            End If
            ' Once every game has a slot no swap is attempted, which ends this level's loop.
            If pGames.hasUnscheduledGames() Then
                lSwapMadeAtSwapLevel = genericSwap(pSwapLevels(pTopSwapLevelIndex), pGames, pPlacementStats)
            Else
                lSwapMadeAtSwapLevel = False
            End If
        Loop Until lSwapMadeAtSwapLevel = False
    End Function
    Public Function simpleLightSwap(ByVal pGames As RoundGames, ByVal pPlacementStats As GamePlacementStats) As Boolean
        Return genericSwap(SWAP_TYPE.LIGHT, pGames, pPlacementStats)
    End Function
    Public Function simpleMoveSwap(ByVal pGames As RoundGames, ByVal pPlacementStats As GamePlacementStats) As Boolean
        Return genericSwap(SWAP_TYPE.MOVE, pGames, pPlacementStats)
    End Function
    ''' <summary>
    ''' Each pass re-sorts the round by date and tries the chosen swap with every game until the
    ''' stats report all games of the round placed. Another pass runs only if the placed count grew
    ''' and games are still unplaced. Returns True if any single attempt succeeded in any pass.
    ''' </summary>
    Private Function genericSwap(ByVal pSwapType As SWAP_TYPE, ByVal pGames As RoundGames, ByVal pPlacementStats As GamePlacementStats) As Boolean

        Dim lKeepSwapping As Boolean = True
        Dim lGame As Game
        Dim lNumPlacedGames As Short
        Dim lSuccess As Boolean = False

        Do While lKeepSwapping = True
            lKeepSwapping = False
            pGames.sortByDate()
            ' Snapshot of the placed count before the pass, compared after it to decide whether
            ' another pass can still help.
            lNumPlacedGames = pPlacementStats.getNumPlacedGames(pGames.RoundNumber)
            For Each lGame In pGames
                If (pPlacementStats.getNumPlacedGames(pGames.RoundNumber) <> pGames.Count) Then
                    Select Case pSwapType
                        Case SWAP_TYPE.LIGHT
                            If attemptLightSwap(lGame, pGames) = True Then
                                lSuccess = True
                            End If
                        Case SWAP_TYPE.MOVE
                            If attemptMoveSwap(lGame, pGames) = True Then
                                lSuccess = True
                            End If
                    End Select
                    ' Advances the progress counter once per attempted game.
                    pPlacementStats.incrementPhaseMinor()
                End If

            Next
            If lNumPlacedGames < pPlacementStats.getNumPlacedGames(pGames.RoundNumber) And pGames.hasUnscheduledGames = True Then
                lKeepSwapping = True
            End If
        Loop

        Return lSuccess
    End Function

    ''' <summary>
    ''' Frees pGame's slot, then tries each other placed game in turn: if it fits pGame's old slot
    ''' it is moved there, and the change is kept only if some unplaced game in the round can then
    ''' be given a slot, possibly the one just vacated or pGame itself.
    ''' </summary>
    Private Function attemptMoveSwap(ByVal pGame As Game, ByVal pRoundGames As RoundGames) As Boolean
        Dim lTimeSlotLocator As TimeSlotLocator = New TimeSlotLocator(pRoundGames.getDivision)
        Dim lGame As Game
        Dim lTimeSlot As TimeSlot
        Dim lOldTimeSlot As TimeSlot
        Dim lItr As Short
        Dim lAtLeastOneSwap As Boolean = False
        If pGame.isScheduled() Then
            lOldTimeSlot = pGame.getTimeSlot()
            ' Clearing pGame first keeps its own slot from blocking the constraint check below.
            pGame.setTimeSlot(Nothing)
            lItr = 0
            While lItr < pRoundGames.Count And lAtLeastOneSwap = False
                ' The round's games are read by a zero-based index, as the loop bounds show.
                lGame = CType(pRoundGames.item(lItr), Game)  'The next game in the set
                If (lGame.Equals(pGame) = False) And lGame.isScheduled() = True Then
                    lTimeSlot = lGame.getTimeSlot()
                    ' The candidate is taken off its slot before the check so its current slot
                    ' does not count against the move.
                    lGame.setTimeSlot(Nothing)
                    If pRoundGames.getDivision().getPlacementConstraints.withinConstraints(lGame, lOldTimeSlot, False).success Then
                        lGame.setTimeSlot(lOldTimeSlot)
                        If attemptToScheduleAnyRoundGame(pRoundGames) = True Then
                            lAtLeastOneSwap = True
                        Else
                            ' Rescheduling failed, so the candidate goes back to its own slot.
                            lGame.setTimeSlot(lTimeSlot)
                        End If
                    Else
                        lGame.setTimeSlot(lTimeSlot)
                    End If
                End If
                lItr = lItr + 1
            End While

            'If a successful swap was not made return the game to it's original position
            If lAtLeastOneSwap = False Then
                ' pGame keeps its slot whenever no swap succeeded.
                pGame.setTimeSlot(lOldTimeSlot)
            End If
        End If

        Return lAtLeastOneSwap
    End Function


    ''' <summary>
    ''' Frees pGame's slot and offers it to each unplaced game in turn; the handover is kept only if
    ''' some unplaced game, which may be pGame, can then be placed elsewhere, otherwise that game is
    ''' unplaced again.
    ''' </summary>
    Private Function attemptLightSwap(ByVal pGame As Game, ByVal pRoundGames As RoundGames) As Boolean
        Dim lTimeSlotLocator As TimeSlotLocator = New TimeSlotLocator(pRoundGames.getDivision)
        Dim lGame As Game
        Dim lOldTimeSlot As TimeSlot
        Dim lItr As Short
        Dim lAtLeastOneSwap As Boolean = False
        If pGame.isScheduled() Then
            lOldTimeSlot = pGame.getTimeSlot()
            pGame.setTimeSlot(Nothing)
            lItr = 0
            While lItr < pRoundGames.Count And lAtLeastOneSwap = False
                lGame = CType(pRoundGames.item(lItr), Game)  'The next game in the set
                If (lGame.Equals(pGame) = False) And lGame.isScheduled() = False Then
                    If pRoundGames.getDivision().getPlacementConstraints().withinConstraints(lGame, lOldTimeSlot, False).success Then
                        lGame.setTimeSlot(lOldTimeSlot)
                        If attemptToScheduleAnyRoundGame(pRoundGames) = True Then
                            lAtLeastOneSwap = True
                        Else
                            lGame.setTimeSlot(Nothing)
                        End If
                    End If
                End If
                lItr = lItr + 1
            End While

            'If a successful swap was not made return the game to it's original position
            If lAtLeastOneSwap = False Then
                ' With no successful handover pGame gets its original slot back.
                pGame.setTimeSlot(lOldTimeSlot)
            End If
        End If

        Return lAtLeastOneSwap
    End Function

    ''' <summary>
    ''' Despite the name, every unplaced game of the round is tried, and each takes the first slot
    ''' the locator returns; slots are fetched again for each game, after earlier games in the loop
    ''' have taken theirs. Returns True if at least one game was placed.
    ''' </summary>
    Public Function attemptToScheduleAnyRoundGame(ByVal pRoundGames As RoundGames) As Boolean
        Dim lGame As Game
        Dim lTimeSlots As Collection
        Dim lTimeSlotLocator As TimeSlotLocator = New TimeSlotLocator(pRoundGames.getDivision)
        Dim lSuccess As Boolean = False
        For Each lGame In pRoundGames
            If lGame.isScheduled = False Then
                lTimeSlots = lTimeSlotLocator.getAvailableSlotsForGame(lGame, pRoundGames.RoundNumber, pRoundGames.RoundType)

                If lTimeSlots.Count > 0 Then
                    lSuccess = True
                    ' Collection indexing is 1-based, so this is the first available slot.
                    lGame.setTimeSlot(lTimeSlots(1))
                End If
            End If
        Next

        Return lSuccess
    End Function

    ''' <summary>
    ''' Reorders the games in a fixed, repeatable way with no randomness. For A, B, C, D: the first
    ''' fold fills front and back in turn to give A, C, D, B; the half swap gives D, B, A, C; the
    ''' second fold returns D, A, C, B. An empty round returns an empty list.
    ''' </summary>
    Public Function shuffleGames(ByVal pGames As RoundGames) As ArrayList
        ' Both lists are filled to full size first because ArrayList index assignment needs
        ' existing elements.
        Dim lShuffledGames As ArrayList = New ArrayList(pGames.Count())
        Dim lTmpArray As ArrayList = New ArrayList(pGames.Count)
        Dim lGame As Game
        For Each lGame In pGames
            lShuffledGames.Add(lGame)
            lTmpArray.Add(lGame)
        Next

        Dim lIndex As Short = 0
        Dim lReverseIndex As Short = pGames.Count - 1
        Dim lFirstTime As Boolean = True

        For Each lGame In pGames
            If lFirstTime Then
                lShuffledGames(lIndex) = lGame
                lIndex = lIndex + 1
                lFirstTime = False
            Else
                lShuffledGames(lReverseIndex) = lGame
                lReverseIndex = lReverseIndex - 1
                lFirstTime = True
            End If
        Next

        lIndex = 0
        ' The division is floating point and the conversion to Short rounds half to even, so both
        ' 3 and 5 games start the swap at index 2.
        lReverseIndex = lShuffledGames.Count() / 2
        While lReverseIndex < lShuffledGames.Count()
            lGame = lShuffledGames(lIndex)
            lShuffledGames(lIndex) = lShuffledGames(lReverseIndex)
            lShuffledGames(lReverseIndex) = lGame
            lIndex = lIndex + 1
            lReverseIndex = lReverseIndex + 1
        End While

        lIndex = 0
        lReverseIndex = lShuffledGames.Count - 1
        lFirstTime = True
        For Each lGame In lShuffledGames
            If lFirstTime Then
                lTmpArray(lIndex) = lGame
                lIndex = lIndex + 1
                lFirstTime = False
            Else
                lTmpArray(lReverseIndex) = lGame
                lReverseIndex = lReverseIndex - 1
                lFirstTime = True
            End If
        Next

        Return lTmpArray
    End Function
End Module
Module AutoPlacementFunctions
    ''' <summary>
    ''' Resets round number and round type on every division field opening and its time slots,
    ''' including those under the to-be-determined field; slots that games already hold are not
    ''' cleared here.
    ''' </summary>
    Public Sub clearRoundAssignments(ByVal pDivision As Division)
        Dim lField As Field
        Dim lFieldOpening As FieldOpening
        Dim lTimeSlot As TimeSlot

        For Each lField In ivTournament.getFieldCollection()
            For Each lFieldOpening In lField.getFieldOpenings().getByDivision(pDivision)
                lFieldOpening.setRoundType(ROUND_TYPE.UNDEFINED)
                lFieldOpening.Round = -1
                For Each lTimeSlot In lFieldOpening.getTimeSlots()
                    lTimeSlot.setRound(-1)
                    lTimeSlot.setRoundType(ROUND_TYPE.UNDEFINED)
                Next
            Next
        Next
        For Each lFieldOpening In ivTournament.getFieldCollection().ToBeDetermined().getFieldOpenings().getByDivision(pDivision)
            lFieldOpening.setRoundType(ROUND_TYPE.UNDEFINED)
            lFieldOpening.Round = -1
            For Each lTimeSlot In lFieldOpening.getTimeSlots()
                lTimeSlot.setRound(-1)
                lTimeSlot.setRoundType(ROUND_TYPE.UNDEFINED)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Rounds are placed in order from 1. For each round with games, slots are defined for as many
    ''' games as the round has, the games are reordered by shuffleGames and given first-fit slots,
    ''' and then swaps, more slot definitions and retries alternate until every game is placed or
    ''' the controller has no undefined slots left.
    ''' </summary>
    Private Sub placeGames(ByVal pRoundType As ROUND_TYPE, ByVal pRoundGamesCollection As RoundGamesCollection, ByVal pPlacementStats As GamePlacementStats)
        Dim lGame As Game
        Dim lRound As Short
        Dim lGamesAtRound As RoundGames
        Dim lTimeSlots As Collection
        Dim lAutoTimeSlotController As AutoTimeSlotController = New AutoTimeSlotController(pRoundGamesCollection.getDivision())
        Dim lShuffledGames As ArrayList
        Dim lTimeSlotLocator As TimeSlotLocator = New TimeSlotLocator(pRoundGamesCollection.getDivision())
        For lRound = 1 To pRoundGamesCollection.getHighestRound
            pPlacementStats.incrementPhaseMinor()
            lGamesAtRound = pRoundGamesCollection.getRoundGames(lRound, pRoundType)

            If lGamesAtRound.Count > 0 Then
                pPlacementStats.incrementPhaseMinor()
                ' Slots must be defined for the round before the locator can offer any for these
                ' games.
                lAutoTimeSlotController.defineSlotsForRound(lGamesAtRound.Count(), lRound, pRoundType)

                pPlacementStats.incrementPhaseMinor()

                lShuffledGames = shuffleGames(lGamesAtRound)

                For Each lGame In lShuffledGames
                    If lGame.isScheduled() = False Then
                        pPlacementStats.incrementPhaseMinor()
                        lTimeSlots = lTimeSlotLocator.getAvailableSlotsForGame(lGame, lRound, pRoundType)

                        If lTimeSlots.Count > 0 Then
                            lGame.setTimeSlot(lTimeSlots(1))
                        End If
                    End If
                Next

                ' Ends only when the round is fully placed or the controller runs out of undefined
                ' slots, so games can stay unplaced.
                Do While lGamesAtRound.hasUnscheduledGames() = True And lAutoTimeSlotController.hasUndefinedSlots = True
                    pPlacementStats.incrementPhaseMinor()
                    Call exhaustAllSwapLevels(lGamesAtRound, pPlacementStats)
                    If lGamesAtRound.hasUnscheduledGames = True Then
                        pPlacementStats.incrementPhaseMinor()
                        ' Requests only as many extra slots as there are games still unplaced.
                        lAutoTimeSlotController.defineSlotsForRound(lGamesAtRound.numberOfUnscheduledGames(), lRound, pRoundType)
                    End If
                    pPlacementStats.incrementPhaseMinor()
                    attemptToScheduleAnyRoundGame(lGamesAtRound)

                Loop

            End If

            ' One major progress step per round, including rounds with no games of this type.
            pPlacementStats.incrementPhaseMajor()

        Next

    End Sub
    Public Sub placePoolGames(ByVal pRoundGamesCollection As RoundGamesCollection, ByVal pPlacementStats As GamePlacementStats)
        Call placeGames(ROUND_TYPE.POOL, pRoundGamesCollection, pPlacementStats)
    End Sub

    Public Sub placeBracketGames(ByVal pRoundGamesCollection As RoundGamesCollection, ByVal pPlacementStats As GamePlacementStats)
        ' Bracket games are placed in a single pass under OMNILEVEL_BRACKET rather than one pass
        ' per bracket type.
        Call placeGames(ROUND_TYPE.OMNILEVEL_BRACKET, pRoundGamesCollection, pPlacementStats)
    End Sub

End Module

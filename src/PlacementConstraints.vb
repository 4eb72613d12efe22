''' <summary>
''' Decides whether a game may take a time slot under per-day game caps and minimum rest gaps. These
''' limits are kept separately for pool play, the winners' bracket (level 1) and the consolation
''' bracket (any other level). The six limits are stored as one database row keyed by the division
''' ID.
''' </summary>
Public Class PlacementConstraints
    ''' <summary>
    ''' Per-day caps are compared with "&lt;=" against games already counted. A cap of 3 therefore
    ''' lets a team reach three games on the day, counting the one being placed.
    ''' </summary>
    Private ivPoolMaxGamesPerDay As Short
    Private ivWinnersMaxGamesPerDay As Short
    Private ivConsolationMaxGamesPerDay As Short
    ''' <summary>
    ''' Minimum rest is measured from the end of one game (its start plus the division's game
    ''' length) to the start of the next.
    ''' </summary>
    Private ivPoolMinTimeBetween As TimeSpan
    Private ivWinnerMinTimeBetween As TimeSpan
    Private ivConsolationMinTimeBetween As TimeSpan
    ''' <summary>
    ''' Every placement check and database call reads through this, so it must refer to a division
    ''' before any of them run.
    ''' </summary>
    Private ivDivision As Division

    Public Sub New(ByVal pDivision As Division)
        ivDivision = pDivision
    End Sub

    Public Function getDivision() As Division
        Return ivDivision
    End Function

    Public Sub setPoolPlayMaxGamesPerDay(ByVal pMax As Short)
        ivPoolMaxGamesPerDay = pMax
    End Sub
    Public Function getPoolPlayMaxGamesPerDay() As Short
        Return ivPoolMaxGamesPerDay
    End Function
    ''' <summary>
    ''' A zero value still requires the next game to start no earlier than the previous one ends.
    ''' </summary>
    Public Sub setPoolPlayMinTimeBetween(ByVal pTime As TimeSpan)
        ivPoolMinTimeBetween = pTime
    End Sub
    Public Function getPoolPlayMinTimeBetween() As TimeSpan
        Return ivPoolMinTimeBetween
    End Function
    Public Sub setWinBracketMaxGamesPerDay(ByVal pMax As Short)
        ivWinnersMaxGamesPerDay = pMax
    End Sub
    Public Function getWinBracketMaxGamesPerDay() As Short
        Return ivWinnersMaxGamesPerDay
    End Function
    Public Sub setWinBracketMinTimeBetween(ByVal pTime As TimeSpan)
        ivWinnerMinTimeBetween = pTime
    End Sub
    Public Function getWinBracketMinTimeBetween() As TimeSpan
        Return ivWinnerMinTimeBetween
    End Function
    Public Sub setLossBracketMaxGamesPerDay(ByVal pMax As Short)
        ivConsolationMaxGamesPerDay = pMax
    End Sub
    Public Function getLossBracketMaxGamesPerDay() As Short
        Return ivConsolationMaxGamesPerDay
    End Function
    Public Sub setLossBracketMinTimeBetween(ByVal pTime As TimeSpan)
        ivConsolationMinTimeBetween = pTime
    End Sub
    Public Function getLossBracketMinTimeBetween() As TimeSpan
        Return ivConsolationMinTimeBetween
    End Function

    ''' <summary>
    ''' Returns true if any of the six limits differs; the division is not compared. TimeSpans are
    ''' compared with CompareTo, so equal durations built in different ways count as equal. Passing
    ''' Nothing raises a NullReferenceException at the first comparison.
    ''' </summary>
    Public Function isDifferent(ByVal pConstraints As PlacementConstraints) As Boolean

        Dim lvIsDifferent As Boolean = False

        If getLossBracketMaxGamesPerDay <> pConstraints.getLossBracketMaxGamesPerDay Then _
            lvIsDifferent = True

        If getPoolPlayMaxGamesPerDay <> pConstraints.getPoolPlayMaxGamesPerDay Then _
            lvIsDifferent = True

        If getWinBracketMaxGamesPerDay <> pConstraints.getWinBracketMaxGamesPerDay Then _
            lvIsDifferent = True

        If getLossBracketMinTimeBetween.CompareTo(pConstraints.getLossBracketMinTimeBetween) <> 0 Then _
            lvIsDifferent = True

        If getWinBracketMinTimeBetween.CompareTo(pConstraints.getWinBracketMinTimeBetween) <> 0 Then _
            lvIsDifferent = True

        If getPoolPlayMinTimeBetween.CompareTo(pConstraints.getPoolPlayMinTimeBetween) <> 0 Then _
            lvIsDifferent = True

        Return lvIsDifferent

    End Function

    ''' <summary>
    ''' Runs the per-day cap check first and, only if it passes, checks rest time against each
    ''' scheduled related game. When a rest check runs, its result replaces the cap result, so any
    ''' verbose cap message is dropped from what is returned.
    ''' </summary>
    Public Function withinConstraints(ByVal pGame As Game, ByVal pTimeSlot As TimeSlot, ByVal pDoVerbose As Boolean) As PlacementResult

        Dim lvPlacementResult As PlacementResult
        lvPlacementResult = doesExceedMaxGames(pGame, pTimeSlot, pDoVerbose)

        If lvPlacementResult.success Then
            Dim lvIndex As Short = 0
            Dim lvRelatedGames As RoundGamesCollection = ivDivision.GameGetter.getAllRelatedGames(pGame)

            'Iterate through all related games as we may have a tie node (2 winners)
            Dim lvGames As ArrayList = lvRelatedGames.getAllGames
            Dim lvGame As Game
            ' Stops at the first related game that fails the rest check, so the result names only
            ' that one conflict. Unscheduled related games are skipped because they have no slot
            ' yet.
            While lvIndex < lvGames.Count And lvPlacementResult.success
                lvGame = CType(lvGames.Item(lvIndex), Game)
                If lvGame.isScheduled Then
                    lvPlacementResult = hasEnoughRestTime(pTimeSlot, pGame, lvGame, pDoVerbose)
                End If
                lvIndex += 1
            End While
        End If

        Return lvPlacementResult
    End Function

    ''' <summary>
    ''' Compares only when both slots fall on the same day; games on different days always pass. The
    ''' gap is measured from the end of whichever game is earlier. The rest required is the one for
    ''' the later game's round type: the potential game's when it comes second, the scheduled game's
    ''' when it comes second.
    ''' </summary>
    Public Function hasEnoughRestTime(ByVal pTimeSlot As TimeSlot, ByVal pPotentialGame As Game, ByVal pScheduledGame As Game, ByVal pDoVerbose As Boolean) As PlacementResult

        Dim lvPlacementResult As PlacementResult = New PlacementResult(pPotentialGame, pTimeSlot)

        Dim lvPoolRestTime As TimeSpan = getRestTimeForGame(pPotentialGame)
        Dim lvScheduledPoolRestTime As TimeSpan = getRestTimeForGame(pScheduledGame)
        Dim lvScheduledTimeSlot As TimeSlot = pScheduledGame.getTimeSlot()

        lvPlacementResult.success = True

        If UtilityFunctions.isSameDay(pTimeSlot, lvScheduledTimeSlot) Then
            ' Equal start times fail with the "2 places" message. A slot that merely overlaps,
            ' such as 9:30 against a 9:00 game, falls into the rest check below and fails with the
            ' rest message instead.
            If pTimeSlot.getTime().TimeOfDay.CompareTo(lvScheduledTimeSlot.getTime.TimeOfDay) = 0 Then
                'Ensure team is not in 2 places at same time	
                lvPlacementResult.success = False
                lvPlacementResult.addMessage("Team can't be 2 places at the same time.")

            ElseIf pTimeSlot.getTime.CompareTo(lvScheduledTimeSlot.getTime) > 0 Then
                'Potential Time Slot occurs after Scheduled Time Slot
                'Need to determine if enough rest time
                Dim lvScheduledTimeSlotEnd As Date = lvScheduledTimeSlot.getTime.Add(ivDivision.getGameLength)
                ' Example: game length 1:00, rest 0:30 and a scheduled start of 9:00 give 10:30. A
                ' 10:15 slot fails because it is earlier; 10:30 exactly passes, since only "< 0"
                ' fails.
                lvScheduledTimeSlotEnd = lvScheduledTimeSlotEnd.Add(lvPoolRestTime)
                If pTimeSlot.getTime.CompareTo(lvScheduledTimeSlotEnd) < 0 Then
                    'Enough time has not elapsed from Scheduled Time Slot to hold Potential Time Slot
                    lvPlacementResult.success = False
                    ' Hours and Minutes are TimeSpan components, so 90 minutes prints as 1 hours
                    ' and 30 minutes and any whole days are left out.
                    lvPlacementResult.addMessage("Possible for team to not rest the required " & lvPoolRestTime.Hours & " hours and " & lvPoolRestTime.Minutes & " minutes.")
                End If
            Else
                'Potential Time Slot occurs before Scheduled Time Slot
                'Need to determine if enough rest time
                Dim lvNewTimeSlotEnd As Date = pTimeSlot.getTime.Add(ivDivision.getGameLength)
                ' Mirrors the case above: the new game's end plus the scheduled game's rest must
                ' not pass the scheduled start.
                lvNewTimeSlotEnd = lvNewTimeSlotEnd.Add(lvScheduledPoolRestTime)
                If lvScheduledTimeSlot.getTime.CompareTo(lvNewTimeSlotEnd) < 0 Then
                    'Enough time has not elapsed from Potential Time Slot to hold Scheduled Time Slot
                    lvPlacementResult.success = False
                    lvPlacementResult.addMessage("Possible for team to not rest the required " & lvScheduledPoolRestTime.Hours & " hours and " & lvScheduledPoolRestTime.Minutes & " minutes.")
                End If
            End If
        End If

        ' The verbose detail names the conflicting game and its start-end range as short times;
        ' the end is its start plus the division game length.
        If pDoVerbose = True And lvPlacementResult.success = False Then
            lvPlacementResult.addMessage("Conflicting game is #" & pScheduledGame.getID & " [" & Format(pScheduledGame.getTimeSlot().getTime, "t") & "-" & Format(pScheduledGame.getTimeSlot.getTime.Add(ivDivision.getGameLength), "t") & "]")
        End If
        Return lvPlacementResult

    End Function

    ''' <summary>
    ''' Maps the game's round type to its rest setting. getRoundType only yields these three values,
    ''' so the zero TimeSpan from falling through the Select is not reached.
    ''' </summary>
    Private Function getRestTimeForGame(ByVal pGame As Game) As TimeSpan
        Select Case getRoundType(pGame)
            Case ROUND_TYPE.POOL
                Return getPoolPlayMinTimeBetween()
            Case ROUND_TYPE.CONSOLATION_BRACKET
                Return getLossBracketMinTimeBetween()
            Case ROUND_TYPE.WINNERS_BRACKET
                Return getWinBracketMinTimeBetween()
        End Select
    End Function

    ''' <summary>
    ''' Counts games already on the slot's day that constrain this game, and fails when the count
    ''' has reached the cap for the game's round type. A pool game counts the busier of its two
    ''' teams within the pool. A bracket game takes every backward path through earlier bracket
    ''' nodes and counts the same-day games on it, plus the busiest team's same-day games in any
    ''' feeding pool; the largest path is kept. A forward pass then checks whether later bracket
    ''' games already on that day push a bracket cap over.
    ''' </summary>
    Public Function doesExceedMaxGames(ByVal pGame As Game, ByVal pTimeSlot As TimeSlot, ByVal pVerbose As Boolean) As PlacementResult
        Dim lvLevel1Set As ArrayList
        Dim lvLevel1Threads As ArrayList
        Dim lvLevel2Threads As ArrayList
        Dim lvThread As ArrayList
        Dim lvCurrentLevel2Thread As ArrayList
        Dim lvConflictingThread1 As ArrayList
        ' These stay 0 when the forward pass is skipped by the GoTo, because Short locals start at
        ' 0, and that turns off the forward checks below.
        Dim lvMaxLevel1Count, lvMaxLevel2Count As Short
        Dim lvMaxLevel1Thread, lvMaxLevel2Thread As ArrayList
        Dim lvRoundType As ROUND_TYPE

        Dim lvGamesPlayedOnDay As ArrayList = New ArrayList

        Dim lvPlacementResult As PlacementResult = New PlacementResult(pGame, pTimeSlot)

        Dim lvNode As BracketNode

        ' In a division without a bracket, every game is a pool game.
        If ivDivision.hasBracket Then
            lvNode = ivDivision.getBracket.getNodeForGame(pGame)
        Else
            lvNode = Nothing
        End If
        If lvNode Is Nothing Then
            'Game is Pool Game
            Dim lvTeam1Count As ArrayList
            Dim lvTeam2Count As ArrayList
            Dim lvRGC As RoundGamesCollection = ivDivision.getPoolManager.getPool(pGame).getRoundGamesCollection
            lvTeam1Count = getSameDayGamesForTeam(lvRGC, pTimeSlot, pGame.getAwayTeam)
            lvTeam2Count = getSameDayGamesForTeam(lvRGC, pTimeSlot, pGame.getHomeTeam)

            ' Ties take the home team's list. Only the larger count matters, since a cap limits
            ' how many games one team plays.
            If lvTeam1Count.Count > lvTeam2Count.Count Then
                lvGamesPlayedOnDay.AddRange(lvTeam1Count)
            Else
                lvGamesPlayedOnDay.AddRange(lvTeam2Count)
            End If
        Else
            'Game from Bracket
            Dim lvPreviousNodesRGC As RoundGamesCollection
            Dim lvPreviousNodesTeam1Count As ArrayList
            Dim lvPreviousNodesTeam2Count As ArrayList

            ' For a pool-fed node, the teams entering this game come out of the feeding pools. The
            ' busiest team's same-day pool games in each pool therefore count toward this game's
            ' day.
            If lvNode.isFromPool Then
                'Handle if games are being played from pools generating them

                If lvNode.getPreviousTopPool Is Nothing = False Then
                    lvPreviousNodesRGC = lvNode.getPreviousTopPool.getRoundGamesCollection()
                    lvPreviousNodesTeam1Count = getLargestNumberOfSameDayPoolGamesForAnyTeam(lvPreviousNodesRGC, pTimeSlot)
                End If
                If lvNode.getPreviousBottomPool Is Nothing = False Then
                    lvPreviousNodesRGC = lvNode.getPreviousBottomPool.getRoundGamesCollection()
                    lvPreviousNodesTeam2Count = getLargestNumberOfSameDayPoolGamesForAnyTeam(lvPreviousNodesRGC, pTimeSlot)
                End If

                If lvPreviousNodesTeam1Count Is Nothing Then
                    lvGamesPlayedOnDay.AddRange(lvPreviousNodesTeam2Count)
                Else
                    If lvPreviousNodesTeam2Count Is Nothing Then
                        lvGamesPlayedOnDay.AddRange(lvPreviousNodesTeam1Count)
                    Else
                        ' Ties here take the top pool's list.
                        If lvPreviousNodesTeam1Count.Count >= lvPreviousNodesTeam2Count.Count Then
                            lvGamesPlayedOnDay.AddRange(lvPreviousNodesTeam1Count)
                        Else
                            lvGamesPlayedOnDay.AddRange(lvPreviousNodesTeam2Count)
                        End If
                    End If
                End If
            End If

            ' Threads start at the two previous nodes, so pGame itself is never in them; each
            ' thread is one route a team can take to reach this game.
            lvThread = getBackwardBracketGameThreads(lvNode.getPreviousTopNode, New ArrayList)
            lvThread.AddRange(getBackwardBracketGameThreads(lvNode.getPreviousBottomNode, New ArrayList))

            Dim lvCurrentThread As ArrayList
            Dim lvGame As Game
            Dim lvGameNode As BracketNode
            For Each lvCurrentThread In lvThread
                lvConflictingThread1 = New ArrayList

                For Each lvGame In lvCurrentThread
                    ' Every game in a thread came from a bracket node, so a node is expected here.
                    lvGameNode = ivDivision.getBracket.getNodeForGame(lvGame)

                    ' Applies the same pool-fed rule as for pGame to each earlier node on the
                    ' path, since a team can play both a path's pool games and its bracket games
                    ' on one day.
                    If lvGameNode.isFromPool Then
                        'Handle if games are being played from pools generating them
                        lvPreviousNodesTeam1Count = Nothing
                        lvPreviousNodesTeam2Count = Nothing

                        If lvGameNode.getPreviousTopPool Is Nothing = False Then
                            lvPreviousNodesRGC = lvGameNode.getPreviousTopPool.getRoundGamesCollection()
                            lvPreviousNodesTeam1Count = getLargestNumberOfSameDayPoolGamesForAnyTeam(lvPreviousNodesRGC, pTimeSlot)
                        End If
                        If lvGameNode.getPreviousBottomPool Is Nothing = False Then
                            lvPreviousNodesRGC = lvGameNode.getPreviousBottomPool.getRoundGamesCollection()
                            lvPreviousNodesTeam2Count = getLargestNumberOfSameDayPoolGamesForAnyTeam(lvPreviousNodesRGC, pTimeSlot)
                        End If

                        If lvPreviousNodesTeam1Count Is Nothing Then
                            lvConflictingThread1.AddRange(lvPreviousNodesTeam2Count)
                        Else
                            If lvPreviousNodesTeam2Count Is Nothing Then
                                lvConflictingThread1.AddRange(lvPreviousNodesTeam1Count)
                            Else
                                If lvPreviousNodesTeam1Count.Count > lvPreviousNodesTeam2Count.Count Then
                                    lvConflictingThread1.AddRange(lvPreviousNodesTeam1Count)
                                Else
                                    lvConflictingThread1.AddRange(lvPreviousNodesTeam2Count)
                                End If
                            End If
                        End If
                    End If

                    ' Bracket games on the path count only if they are already scheduled on the
                    ' same day as the slot.
                    If lvGame.isScheduled() Then
                        If UtilityFunctions.isSameDay(pTimeSlot, lvGame.getTimeSlot()) Then
                            lvConflictingThread1.Add(lvGame)
                        End If
                    End If
                Next

                ' Keeps the path with the most same-day games; ties keep the earlier path.
                ' Example: with paths of 2 and 3 games and a winners cap of 2, the 3-game path
                ' exceeds the cap, so it is recorded and the remaining work is skipped.
                If lvLevel1Set Is Nothing OrElse lvLevel1Set.Count < lvConflictingThread1.Count Then
                    lvLevel1Set = lvConflictingThread1

                    If lvLevel1Set.Count > getMaxGamesAllowed(getRoundType(pGame)) Then
                        'If there are already max games scheduled on the day in question the rest
                        'of this code does not need to be executed, as it has been determined that
                        'the newly scheduled game would exceed max games per day
                        lvGamesPlayedOnDay.AddRange(lvLevel1Set)
                        ' Also jumps past the later AddRange of lvLevel1Set, so these games are
                        ' added only once.
                        GoTo SkipInnerCode
                    End If
                End If
            Next

            If lvLevel1Set Is Nothing = False Then
                lvGamesPlayedOnDay.AddRange(lvLevel1Set)
            End If
        End If

        ' The forward pass runs only while the count is within the cap; otherwise the cap checks
        ' below fail anyway.
        If lvGamesPlayedOnDay.Count <= getMaxGamesAllowed(getRoundType(pGame)) Then
            'Do check to see if, as games are subsequently scheduled, will there be a conflict
            'between bracket losers and winners coming from the same pools
            lvLevel1Threads = New ArrayList
            ' Each forward thread lists later bracket games a team from this game may still play.
            ' These come from the winners' path and, for each loser drop, from that loser node's
            ' own winners' path.
            lvLevel2Threads = getForwardBracketGameThreads(pGame)
            Dim lvCurrentThread As ArrayList
            Dim lvGame As Game
            For Each lvCurrentThread In lvLevel2Threads
                lvCurrentLevel2Thread = New ArrayList

                For Each lvGame In lvCurrentThread
                    If lvGame.isScheduled() Then
                        If UtilityFunctions.isSameDay(pTimeSlot, lvGame.getTimeSlot()) Then
                            lvCurrentLevel2Thread.Add(lvGame)
                        End If
                    End If
                Next

                ' Threads with no same-day scheduled games are dropped; the kept ones hold only
                ' their same-day games, in path order.
                If lvCurrentLevel2Thread.Count > 0 Then
                    lvLevel1Threads.Add(lvCurrentLevel2Thread)
                End If
            Next

            lvMaxLevel1Count = 0
            lvMaxLevel2Count = 0
            lvMaxLevel1Thread = Nothing
            lvMaxLevel2Thread = Nothing

            For Each lvCurrentThread In lvLevel1Threads
                ' The position counter is 1-based. lvMaxLevel1Count therefore ends as the latest
                ' position at which a level-1 game sits in any kept thread, not the number of
                ' level-1 games. Example: a thread [level-1, level-2, level-1] gives 3 for level 1
                ' and 2 for the other levels.
                Dim lvThreadCount As Short = 1
                For Each lvGame In lvCurrentThread
                    If isLevel1Game(lvGame) Then
                        If lvThreadCount > lvMaxLevel1Count Then
                            lvMaxLevel1Count = lvThreadCount
                            lvMaxLevel1Thread = lvCurrentThread
                        End If
                    Else
                        If lvThreadCount > lvMaxLevel2Count Then
                            lvMaxLevel2Count = lvThreadCount
                            lvMaxLevel2Thread = lvCurrentThread
                        End If
                    End If
                    lvThreadCount += 1
                Next
            Next
        End If

SkipInnerCode:

        ' The result starts as a pass, and each cap check below can only turn it into a failure.
        lvPlacementResult.success = True

        If isBracketGame(pGame) = False Then
            ' Fails when the count has already reached the cap. With a cap of 3, two games leave
            ' room and three do not, because the new game would be a fourth.
            If getPoolPlayMaxGamesPerDay() <= lvGamesPlayedOnDay.Count Then
                'Per the placement constraints, it is not possible to add the game to the time slot
                lvPlacementResult.success = False
                lvRoundType = ROUND_TYPE.POOL
                lvPlacementResult.addMessage("Possible for " & getPoolPlayMaxGamesPerDay() & " games per day to be exceeded in " & UtilityFunctions.getRoundTypeString(lvRoundType) & ".")
            End If
        Else
            If isLevel1Game(pGame) Then
                If getWinBracketMaxGamesPerDay() <= lvGamesPlayedOnDay.Count Then
                    'Per the placement constraints, it is not possible to add the game to the time slot
                    lvPlacementResult.success = False
                    lvRoundType = ROUND_TYPE.WINNERS_BRACKET
                    lvPlacementResult.addMessage("Possible for " & getWinBracketMaxGamesPerDay() & " games per day to be exceeded in " & UtilityFunctions.getRoundTypeString(lvRoundType) & ".")
                End If
            Else
                If getLossBracketMaxGamesPerDay() <= lvGamesPlayedOnDay.Count Then
                    'Per the placement constraints, it is not possible to add the game to the time slot
                    lvPlacementResult.success = False
                    lvRoundType = ROUND_TYPE.CONSOLATION_BRACKET
                    lvPlacementResult.addMessage("Possible for " & getLossBracketMaxGamesPerDay() & " games per day to be exceeded in " & UtilityFunctions.getRoundTypeString(lvRoundType) & ".")
                End If
            End If
        End If

        If lvPlacementResult.success Then
            ' Adds the forward projection to the games already counted. Example: a winners cap of
            ' 4, 2 counted games and a level-1 game at position 2 in a forward thread give 4 <= 4,
            ' a failure. The consolation check runs only if the winners check passes.
            If lvMaxLevel1Count > 0 AndAlso getWinBracketMaxGamesPerDay() <= lvGamesPlayedOnDay.Count + lvMaxLevel1Count Then
                'Per the placement constraints, it is not possible to add games which would eventually
                'cause a conflict when both pool play for losers and winners in the bracket will be
                'played during max games constraints
                lvPlacementResult.success = False
                lvRoundType = ROUND_TYPE.WINNERS_BRACKET
                lvPlacementResult.addMessage("Possible for " & getWinBracketMaxGamesPerDay() & " games per day to be exceeded in " & UtilityFunctions.getRoundTypeString(lvRoundType) & ".")
            ElseIf lvMaxLevel2Count > 0 AndAlso getLossBracketMaxGamesPerDay() <= lvGamesPlayedOnDay.Count + lvMaxLevel2Count Then
                'Per the placement constraints, it is not possible to add games which would eventually
                'cause a conflict when both pool play for losers and winners in the bracket will be
                'played during max games constraints
                lvPlacementResult.success = False
                lvRoundType = ROUND_TYPE.CONSOLATION_BRACKET
                lvPlacementResult.addMessage("Possible for " & getLossBracketMaxGamesPerDay() & " games per day to be exceeded in " & UtilityFunctions.getRoundTypeString(lvRoundType) & ".")
            End If
        End If

        ' Lists the counted games as "#id on date time". For a bracket failure it also lists the
        ' first lvMaxLevel1Count or lvMaxLevel2Count games of the matching forward thread. On a
        ' pass lvRoundType is never assigned, so neither branch can be assumed to run.
        If pVerbose Then
            Dim lvCounter As Short = 0
            Dim lvLoggingString As String = "["
            Dim lvGame As Game
            For Each lvGame In lvGamesPlayedOnDay
                lvLoggingString += shortGameToString(lvGame)
                lvCounter += 1
                If lvCounter < lvGamesPlayedOnDay.Count Then lvLoggingString += ", "
            Next
            If lvRoundType = ROUND_TYPE.WINNERS_BRACKET And lvMaxLevel1Thread Is Nothing = False Then
                lvCounter = 0
                For Each lvGame In lvMaxLevel1Thread
                    If lvCounter = 0 And lvGamesPlayedOnDay.Count > 0 Then lvLoggingString += ", "
                    lvCounter += 1
                    If lvCounter <= lvMaxLevel1Count Then
                        lvLoggingString += shortGameToString(lvGame)
                        If lvCounter < lvMaxLevel1Count Then lvLoggingString += ", "
                    End If
                Next
            ElseIf lvRoundType = ROUND_TYPE.CONSOLATION_BRACKET And lvMaxLevel2Thread Is Nothing = False Then
                lvCounter = 0
                For Each lvGame In lvMaxLevel2Thread
                    If lvCounter = 0 And lvGamesPlayedOnDay.Count > 0 Then lvLoggingString += ", "
                    lvCounter += 1
                    If lvCounter <= lvMaxLevel2Count Then
                        lvLoggingString += shortGameToString(lvGame)
                        If lvCounter < lvMaxLevel2Count Then lvLoggingString += ", "
                    End If
                Next
            End If
            lvLoggingString += "]"
            lvPlacementResult.addMessage("The conflicting set of games is " & lvLoggingString)
        End If
        Return lvPlacementResult
    End Function

    ''' <summary>
    ''' Returns every game from the node's feeding pools with no day or scheduling filter, or an
    ''' empty list when the node is not pool-fed.
    ''' </summary>
    Private Function getSameDayGamesFromPool(ByVal pNode As BracketNode) As ArrayList
        Dim lvReturnArray As ArrayList = New ArrayList
        Dim lvPoolGames As RoundGamesCollection

        If pNode.isFromPool Then
            'Existing nodes for next round are filled in by another pool...
            If pNode.getPreviousTopPool Is Nothing = False Then
                lvPoolGames = pNode.getPreviousTopPool.getRoundGamesCollection
                'Need to check, because may not have already scheduled 1st node into Bracket
                lvReturnArray.AddRange(lvPoolGames.getAllGames())
            End If
            If pNode.getPreviousBottomPool Is Nothing = False Then
                lvPoolGames = pNode.getPreviousBottomPool.getRoundGamesCollection
                'Need to check, because may not have already scheduled 1st node into Bracket
                lvReturnArray.AddRange(lvPoolGames.getAllGames())
            End If
        End If
        Return lvReturnArray
    End Function

    ''' <summary>
    ''' Keeps scheduled games in the collection that involve the team and fall on the slot's day.
    ''' Unscheduled games are skipped before their time slot is read.
    ''' </summary>
    Private Function getSameDayGamesForTeam(ByVal pRGC As RoundGamesCollection, ByVal pTimeSlot As TimeSlot, ByVal pTeam As Team) As ArrayList
        Dim lvReturnVal As ArrayList = New ArrayList
        Dim lvGame As Game
        For Each lvGame In pRGC.getAllGames()
            If lvGame.isScheduled() _
                AndAlso lvGame.hasTeam(pTeam) _
                AndAlso UtilityFunctions.isSameDay(pTimeSlot, lvGame.getTimeSlot()) _
            Then
                lvReturnVal.Add(lvGame)
            End If
        Next
        Return lvReturnVal
    End Function

    ''' <summary>
    ''' Depth-first walk to earlier nodes that returns one game list per route. Each branch gets
    ''' a clone of the path so far, so routes stay separate. A node missing either previous node
    ''' ends a route and adds its path. Example: node A with leaf previous nodes B and C yields
    ''' [A, B] and [A, C]; Nothing yields an empty list.
    ''' </summary>
    Private Function getBackwardBracketGameThreads(ByVal pNode As BracketNode, ByVal pGameThread As ArrayList) As ArrayList

        Dim lvRval As ArrayList = New ArrayList
        Dim lvNextNode As BracketNode
        Dim lvFlag As Boolean = False

        If pNode Is Nothing = False Then

            pGameThread.Add(pNode.getGame)

            lvNextNode = pNode.getPreviousTopNode
            If lvNextNode Is Nothing = False Then
                lvRval = getBackwardBracketGameThreads(lvNextNode, CType(pGameThread.Clone, ArrayList))
            Else
                lvFlag = True
            End If

            lvNextNode = pNode.getPreviousBottomNode
            If lvNextNode Is Nothing = False Then
                lvRval.AddRange(getBackwardBracketGameThreads(lvNextNode, CType(pGameThread.Clone, ArrayList)))
            Else
                lvFlag = True
            End If

            ' A node with only one previous node still adds its own path here, besides the longer
            ' routes through that previous node.
            If lvFlag AndAlso pGameThread.Count > 0 Then
                lvRval.Add(pGameThread)
            End If

        End If

        Return lvRval
    End Function

    ''' <summary>
    ''' Format "g" gives the general short date and time.
    ''' </summary>
    Private Function shortGameToString(ByVal pGame As Game) As String
        Return "#" & pGame.getID & " on " & Format(pGame.getTimeSlot.getTime, "g")

    End Function

    ''' <summary>
    ''' A game without a node reports the bracket's first round number.
    ''' </summary>
    Private Function getBracketRoundForGame(ByVal pGame As Game) As Short
        Dim lvNode As BracketNode = ivDivision.getBracket.getNodeForGame(pGame)
        If lvNode Is Nothing Then
            Return ivDivision.getBracket.getFirstRoundNumber()
        Else
            Return lvNode.getRound
        End If
    End Function

    ''' <summary>
    ''' Level 1 is the winners' bracket and any other level counts as consolation; no bracket or no
    ''' node means pool play.
    ''' </summary>
    Private Function getRoundType(ByVal pGame As Game) As ROUND_TYPE
        Dim lvBracketNode As BracketNode
        If ivDivision.hasBracket Then
            lvBracketNode = ivDivision.getBracket().getNodeForGame(pGame)
        Else
            lvBracketNode = Nothing
        End If
        If lvBracketNode Is Nothing Then
            Return ROUND_TYPE.POOL
        Else
            If lvBracketNode.getLevelId = 1 Then
                Return ROUND_TYPE.WINNERS_BRACKET
            Else
                Return ROUND_TYPE.CONSOLATION_BRACKET
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns 0 for any type outside the three handled.
    ''' </summary>
    Private Function getMaxGamesAllowed(ByVal pType As ROUND_TYPE) As Short

        Dim lvReturnVal As Short = 0
        If pType = ROUND_TYPE.WINNERS_BRACKET Then
            lvReturnVal = getWinBracketMaxGamesPerDay()
        ElseIf pType = ROUND_TYPE.CONSOLATION_BRACKET Then
            lvReturnVal = getLossBracketMaxGamesPerDay()
        ElseIf pType = ROUND_TYPE.POOL Then
            lvReturnVal = getPoolPlayMaxGamesPerDay()
        End If
        Return lvReturnVal
    End Function

    Private Function getForwardBracketGameThreads(ByVal pGame As Game) As ArrayList
        Dim lvReturnVal As ArrayList = New ArrayList
        Dim lvThread As ArrayList = New ArrayList
        Dim lvNode As BracketNode

        If ivDivision.hasBracket Then
            lvNode = ivDivision.getBracket.getNodeForGame(pGame)
        Else
            lvNode = Nothing
        End If

        ' A pool game has no bracket node. Its forward threads are those of each bracket node the
        ' pool manager ties to its pool, gathered by recursion on those nodes' games, each led by
        ' that node's own game, the pool team's first bracket game.
        If lvNode Is Nothing Then
            Dim lvPool As Pool = ivDivision.getPoolManager.getPool(pGame)

            Dim lvTiedBracketNodes As Collection = _
                ivDivision.getPoolManager.getBracketNodeTies(lvPool)

            lvReturnVal = New ArrayList
            For Each lvNode In lvTiedBracketNodes
                For Each lvThread In getForwardBracketGameThreads(lvNode.getGame)
                    lvThread.Insert(0, lvNode.getGame)
                    lvReturnVal.Add(lvThread)
                Next
            Next
            Return lvReturnVal
        Else
            ' Walks the winners' path to its end. At each node that also has a loser node, a copy
            ' of the path so far is extended with the loser node's game and its winners' path and
            ' stored as its own thread. Example: A wins to B wins to C, and A's loser node L wins
            ' to M; the threads are [L, M] and [B, C].
            Do While lvNode.getWinnerNode Is Nothing = False
                If lvNode.getLoserNode Is Nothing = False Then
                    'Lowly game is a bracket game
                    Dim lvTempThread As ArrayList = New ArrayList(lvThread)

                    lvTempThread.Add(lvNode.getLoserNode.getGame)
                    addWinsToThread(lvTempThread, lvNode.getLoserNode)
                    lvReturnVal.Add(lvTempThread)
                End If
                lvNode = lvNode.getWinnerNode
                lvThread.Add(lvNode.getGame)
            Loop
            lvReturnVal.Add(lvThread)

            Return lvReturnVal
        End If
    End Function

    ''' <summary>
    ''' Appends the games of the successive winner nodes after pNode, not pNode's own game.
    ''' Reassigning pNode changes only the local copy, since it is passed ByVal.
    ''' </summary>
    Private Sub addWinsToThread(ByRef pGames As ArrayList, ByVal pNode As BracketNode)
        If pNode Is Nothing = False Then
            Dim lvDownNode As BracketNode
            While pNode.getWinnerNode Is Nothing = False
                lvDownNode = pNode.getWinnerNode()
                pGames.Add(lvDownNode.getGame)
                pNode = lvDownNode
            End While
        End If
    End Sub

    ''' <summary>
    ''' Both games must have bracket nodes, or getLevelId is called on Nothing.
    ''' </summary>
    Private Function isSameLevelGames(ByVal pGame1 As Game, ByVal pGame2 As Game) As Boolean
        Return ivDivision.getBracket.getNodeForGame(pGame1).getLevelId = ivDivision.getBracket.getNodeForGame(pGame2).getLevelId
    End Function

    ''' <summary>
    ''' Expects a bracketed game. Callers reach it only for games that passed isBracketGame or games
    ''' taken from bracket threads.
    ''' </summary>
    Private Function isLevel1Game(ByVal pGame As Game) As Boolean
        Return ivDivision.getBracket.getNodeForGame(pGame).getLevelId = 1
    End Function

    Private Function isBracketGame(ByVal pGame As Game) As Boolean
        Return ivDivision.hasBracket AndAlso ivDivision.getBracket.getNodeForGame(pGame) Is Nothing = False
    End Function

    ''' <summary>
    ''' Picks the division team with the most same-day games in the collection. Ties keep the first
    ''' team found, and the list is empty when no team has a game that day.
    ''' </summary>
    Private Function getLargestNumberOfSameDayPoolGamesForAnyTeam(ByVal pPoolGames As RoundGamesCollection, ByVal pTimeSlot As TimeSlot) As ArrayList

        Dim lvReturnVal As ArrayList = New ArrayList
        Dim lvTeam As Team
        Dim lvCount As ArrayList
        For Each lvTeam In ivDivision.getTeamCollection()
            lvCount = getSameDayGamesForTeam(pPoolGames, pTimeSlot, lvTeam)
            If lvCount.Count > lvReturnVal.Count Then
                lvReturnVal = lvCount
            End If
        Next
        Return lvReturnVal

    End Function

    ''' <summary>
    ''' Inserts a new row on every call and never updates, so saving twice leaves two rows for the
    ''' division. OLE DB binds "?" by position, so the Parameters.Add order must follow the column
    ''' list. Time limits are stored as tick counts in text: 30 minutes is 18,000,000,000 ticks of
    ''' 100 ns.
    ''' </summary>
    Public Sub persist(ByVal pOleConnection As System.Data.OleDb.OleDbConnection)
        Dim lvOleDbCommand As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand
        lvOleDbCommand.Connection = pOleConnection
        lvOleDbCommand.CommandText = "INSERT INTO PLACEMENT_CONSTRAINTS " _
            & "(PoolMaxGamesPerDay,WinnersMaxGamesPerDay,ConsolationMaxGamesPerDay,PoolMinTimeBetween,WinnerMinTimeBetween,ConsolationMinTimeBetween,DivisionID)"
        lvOleDbCommand.CommandText += " VALUES (?,?,?,?,?,?,?)"
        lvOleDbCommand.Parameters.Add("PoolMaxGamesPerDay", System.Data.OleDb.OleDbType.SmallInt).Value = getPoolPlayMaxGamesPerDay()
        lvOleDbCommand.Parameters.Add("WinnersMaxGamesPerDay", System.Data.OleDb.OleDbType.SmallInt).Value = getWinBracketMaxGamesPerDay()
        lvOleDbCommand.Parameters.Add("ConsolationMaxGamesPerDay", System.Data.OleDb.OleDbType.SmallInt).Value = getLossBracketMaxGamesPerDay()
        lvOleDbCommand.Parameters.Add("PoolMinTimeBetween", System.Data.OleDb.OleDbType.VarWChar).Value = CStr(getPoolPlayMinTimeBetween().Ticks)
        lvOleDbCommand.Parameters.Add("WinnerMinTimeBetween", System.Data.OleDb.OleDbType.VarWChar).Value = CStr(getWinBracketMinTimeBetween().Ticks)
        lvOleDbCommand.Parameters.Add("ConsolationMinTimeBetween", System.Data.OleDb.OleDbType.VarWChar).Value = CStr(getLossBracketMinTimeBetween().Ticks)
        lvOleDbCommand.Parameters.Add("DivisionID", System.Data.OleDb.OleDbType.Integer).Value = CInt(getDivision().getID)
        lvOleDbCommand.ExecuteNonQuery()
        lvOleDbCommand.Dispose()

    End Sub
    ''' <summary>
    ''' Reads only the first row matching the division; when none exists, every limit keeps its
    ''' current value. The time columns are parsed from trimmed text back to tick counts, so they
    ''' must hold whole numbers as written by persist.
    ''' </summary>
    Public Sub load(ByVal pOleConnection As System.Data.OleDb.OleDbConnection)
        Dim lvOleDbCommand As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand
        lvOleDbCommand.Connection = pOleConnection
        Dim lvOleDataReader As System.Data.OleDb.OleDbDataReader
        lvOleDbCommand.CommandText = "SELECT * FROM PLACEMENT_CONSTRAINTS " _
            & "WHERE DivisionID = ?"
        lvOleDbCommand.Parameters.Add("DivisionID", System.Data.OleDb.OleDbType.Integer).Value = CInt(getDivision().getID)
        lvOleDataReader = lvOleDbCommand.ExecuteReader()

        If lvOleDataReader.Read() Then
            setPoolPlayMaxGamesPerDay(CType(lvOleDataReader.Item("PoolMaxGamesPerDay"), Short))
            setWinBracketMaxGamesPerDay(CType(lvOleDataReader.Item("WinnersMaxGamesPerDay"), Short))
            setLossBracketMaxGamesPerDay(CType(lvOleDataReader.Item("ConsolationMaxGamesPerDay"), Short))
            Dim lvTimeSpan As Long

            ' Item returns Object, so Trim is late-bound and needs the column to come back as a
            ' string.
            lvTimeSpan = CType(lvOleDataReader.Item("PoolMinTimeBetween").Trim(), Long)
            setPoolPlayMinTimeBetween(New TimeSpan(lvTimeSpan))

            lvTimeSpan = CType(lvOleDataReader.Item("WinnerMinTimeBetween").Trim(), Long)
            setWinBracketMinTimeBetween(New TimeSpan(lvTimeSpan))

            lvTimeSpan = CType(lvOleDataReader.Item("ConsolationMinTimeBetween").Trim(), Long)
            setLossBracketMinTimeBetween(New TimeSpan(lvTimeSpan))
        End If
        lvOleDataReader.Close()
        lvOleDbCommand.Dispose()
    End Sub
End Class

''' <summary>
''' Drives placement for one division through a fixed sequence of phases chosen by its time
''' assignment type. It keeps its own phase counter in step with the one shown on the summary
''' screen.
''' </summary>
Public Class GamePlacementEngine
    Private ivRoundGamesCollection As RoundGamesCollection
    Private ivDivision As Division
    Private ivStats As GamePlacementStats
    Private ivRunning As Boolean = False
    Private ivCompleted As Boolean = False
    Private ivPaused As Boolean = False

    ''' <summary>
    ''' Selects which phase runs next; it starts at 0, and run raises it to 1 before the first
    ''' phase. The stats copy is incremented alongside it but can also be set from outside, so only
    ''' this counter drives the sequence.
    ''' </summary>
    Private ivTruePhaseMajor As Short

    Public Sub New(ByVal pDivision As Division, ByVal pSummeryForm As PlacementSummery)
        ivDivision = pDivision

        'Get a collection of all rounds to be assigned
        ivRoundGamesCollection = ivDivision.GameGetter.getAssignableRoundGames
        ivCompleted = False
        ivStats = New GamePlacementStats(ivRoundGamesCollection, pSummeryForm)
        ivTruePhaseMajor = 0

        'Unassign all games from their time slots as only a few will remain
        If ivDivision.isDirty Then
            If ivDivision.getTimeAssignmentType = Division.BracketTimeType.NO_TIME Then
                'Deals with the case that some games are already scheduled in
                'a no time slot division
                ivDivision.setDirty(False)
                If ivStats.getNumPlacedGames > 0 Then
                    Dim Result As MsgBoxResult = MsgBox("Some games in this division have already been assigned times." & vbCrLf & vbCrLf & "Would the games to retain those time assignments?", MsgBoxStyle.YesNo)
                    If Result = MsgBoxResult.No Then
                        CommonPlacementFunctions.unscheduleGames(ivDivision.GameGetter.getAllRoundGames)
                        ivTournament.getFieldCollection.removeAllFieldTimeByDivision(ivDivision)
                        MsgBox("All game times is this division have been released for you.")
                    End If
                End If

            ElseIf ivDivision.getTimeAssignmentType = Division.BracketTimeType.AUTO_TIME Then
                CommonPlacementFunctions.unscheduleGames(ivDivision.GameGetter.getAllRoundGames)
                AutoPlacementFunctions.clearRoundAssignments(ivDivision)
            ElseIf ivDivision.getTimeAssignmentType = Division.BracketTimeType.ADVANCED_TIME Then
                CommonPlacementFunctions.unscheduleGames(ivDivision.GameGetter.getAllRoundGames)
            End If
        End If

        ' A division that is not dirty keeps its existing schedule and counts as complete. A dirty
        ' auto or advanced division stays incomplete until run places its games.
        If (ivDivision.isDirty = False) Or ivDivision.getTimeAssignmentType = Division.BracketTimeType.NO_TIME Then
            ivCompleted = True
        End If

        ivRunning = False ' Initially false
    End Sub

    Public Function getPlacementStats() As GamePlacementStats
        Return ivStats
    End Function

    Private Sub incrementTruePhaseMajor()
        ivTruePhaseMajor = ivTruePhaseMajor + 1
        getPlacementStats().incrementPhaseMajor()
    End Sub

    ''' <summary>
    ''' Runs phases until isComplete reports true, then clears the dirty flag so a later engine for
    ''' this division keeps the new schedule instead of clearing it.
    ''' </summary>
    Public Sub run()
        ivRunning = True
        ivCompleted = False

        incrementTruePhaseMajor()

        ' Each phase advances the counter, so the loop ends at the latest after the final
        ' completion phase. It can end sooner once every counted game is placed.
        While (Not isComplete())
            If ivDivision.getTimeAssignmentType = Division.BracketTimeType.ADVANCED_TIME Then
                nextAdvancedTimePhase()
            ElseIf ivDivision.getTimeAssignmentType = Division.BracketTimeType.AUTO_TIME Then
                nextAutoTimePhase()
            End If
        End While

        ivDivision.setDirty(False)
    End Sub

    Private Sub nextAdvancedTimePhase()
        ' Advanced order: quick pool placement, then swap pool placement, then bracket placement,
        ' then completion on the fourth pass.
        Select Case ivTruePhaseMajor
            Case 1
                AdvancedPlacementFunctions.doQuickPoolPlacement(ivRoundGamesCollection, ivStats)
                incrementTruePhaseMajor()
            Case 2
                AdvancedPlacementFunctions.doSwapPoolPlacement(ivRoundGamesCollection, ivStats)
                incrementTruePhaseMajor()
            Case 3
                AdvancedPlacementFunctions.doBracketPlacement(ivRoundGamesCollection, ivStats)
                incrementTruePhaseMajor()
            Case 4
                ivCompleted = True
                incrementTruePhaseMajor()
        End Select
    End Sub

    Private Sub nextAutoTimePhase()
        ' Auto order: pool games, then bracket games, then completion on the third pass.
        Select Case ivTruePhaseMajor
            Case 1
                AutoPlacementFunctions.placePoolGames(ivRoundGamesCollection, ivStats)
                incrementTruePhaseMajor()
            Case 2
                AutoPlacementFunctions.placeBracketGames(ivRoundGamesCollection, ivStats)
                incrementTruePhaseMajor()
            Case 3
                ivCompleted = True
                incrementTruePhaseMajor()
        End Select
    End Sub

    'Unpauses game placement
    Public Sub unPause()
        ivPaused = False
    End Sub

    'Tells the game placement to hold at the next convenient location
    Public Sub pause()
        ivPaused = True
    End Sub

    Public Function isPaused() As Boolean
        Return ivPaused
    End Function

    Public Function isRunning() As Boolean
        Return ivRunning
    End Function

    Public Function isComplete() As Boolean
        ' Once every counted game is placed, or for a no-time division, completion is latched, and
        ' only run resets it. Example: 12 games with 12 placed ends the run even if bracket
        ' placement has not had its turn.
        If ivStats.getNumGames = ivStats.getNumPlacedGames Or ivDivision.getTimeAssignmentType = Division.BracketTimeType.NO_TIME Then
            ivCompleted = True
        End If
        Return ivCompleted
    End Function

End Class

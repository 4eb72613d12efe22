''' <summary>
''' Reports placement problems for one division and counts scheduled games against total games per
''' round. It also holds the phase and step counters that the summary screen shows as progress.
''' </summary>
Public Class GamePlacementStats
    Private ivRoundGamesCollection As RoundGamesCollection
    ''' <summary>
    ''' Summary screen that is refreshed on every change to the step.
    ''' </summary>
    Private ivSummery As PlacementSummery
    ''' <summary>
    ''' The major phase starts at 0 and the step at 1. The engine raises the major phase before its
    ''' first piece of work, so the screen first shows phase 1, step 1.
    ''' </summary>
    Private ivPhase As Short
    Private ivStep As Short

    Public Sub New(ByVal pGameCollection As RoundGamesCollection, ByVal pSummeryForm As PlacementSummery)
        ivSummery = pSummeryForm
        ivRoundGamesCollection = pGameCollection
        ivPhase = 0
        ivStep = 1
    End Sub

    ''' <summary>
    ''' Clears the box and writes up to two sections. For auto-timed divisions it lists either the
    ''' unusable slots or, when every slot is used, how many more slots the unscheduled games need.
    ''' Then, for any division, it lists each unplaced game with the available times it rejected and
    ''' the reasons. Headings are styled by selecting their text after it has been appended.
    ''' </summary>
    Public Sub doPlacementReport(ByVal pTextBox As RichTextBox)
        pTextBox.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
        pTextBox.Text = ""

        Dim lvErrorMessage As String
        Dim lvDivision As Division = ivRoundGamesCollection.getDivision

        ' Slot analysis applies only to auto time; other time types go straight to the placement
        ' report.
        If lvDivision.getTimeAssignmentType = Division.BracketTimeType.AUTO_TIME Then
            ' A fresh controller gathers the division's current slots sorted by start time, so the
            ' unusable slots below are listed earliest first.
            Dim lvAutoSlotController As New AutoTimeSlotController(ivRoundGamesCollection.getDivision)

            If lvAutoSlotController.hasUnusedSlots Then
                lvErrorMessage = "Unusable Time Slots:"
                pTextBox.AppendText(lvErrorMessage)
                ' The box was emptied above, so this heading is the first text and Find locates it
                ' at the start.
                pTextBox.Select(pTextBox.Find(lvErrorMessage), lvErrorMessage.Length)
                pTextBox.SelectionFont = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
                pTextBox.AppendText(vbCrLf)

                For Each lvTimeSlot As TimeSlot In lvAutoSlotController.getUnusedSlots
                    pTextBox.AppendText("- " & lvTimeSlot.getTime.ToString("g") & " @ " & lvTimeSlot.getField.Name)
                    pTextBox.AppendText(vbCrLf)
                Next

                pTextBox.AppendText(vbCrLf)
            Else
                ' Reached only when every slot holds a game, so any unscheduled game means that
                ' slots are missing.
                Dim lvHasUnscheduledGames As Boolean = False
                Dim lvNumberUnusedSlotsNeeded As Short = 0
                ' Only pool and omnilevel bracket games are counted here. Example: round 1 with 2
                ' unscheduled pool games and round 2 with 1 unscheduled omnilevel game asks for at
                ' least 3 more slots.
                For lvRound As Short = 1 To ivRoundGamesCollection.getHighestRound
                    If ivRoundGamesCollection.getRoundGames(lvRound, ROUND_TYPE.POOL).hasUnscheduledGames Then
                        lvHasUnscheduledGames = True
                        lvNumberUnusedSlotsNeeded += ivRoundGamesCollection.getRoundGames(lvRound, ROUND_TYPE.POOL).numberOfUnscheduledGames
                    End If
                    If ivRoundGamesCollection.getRoundGames(lvRound, ROUND_TYPE.OMNILEVEL_BRACKET).hasUnscheduledGames Then
                        lvHasUnscheduledGames = True
                        lvNumberUnusedSlotsNeeded += ivRoundGamesCollection.getRoundGames(lvRound, ROUND_TYPE.OMNILEVEL_BRACKET).numberOfUnscheduledGames
                    End If
                Next

                If lvHasUnscheduledGames Then
                    pTextBox.AppendText("There are not enough available time slots to complete this schedule.")
                    pTextBox.AppendText(" You must add at least " & lvNumberUnusedSlotsNeeded & " more slot(s). You may use the Back ")
                    pTextBox.AppendText("button to go and do this.")
                    pTextBox.AppendText(vbCrLf)
                End If
            End If
        End If

        Dim lvResultCollection As Collection
        ' Each result pairs one game with one slot it could not use and the messages giving the
        ' reasons.
        lvResultCollection = CommonPlacementFunctions.getUnscheduledGamePlacementResults(ivRoundGamesCollection)

        If lvResultCollection.Count > 0 Then
            lvErrorMessage = "Game Placement Report:"
            pTextBox.AppendText(lvErrorMessage)
            pTextBox.Select(pTextBox.Find(lvErrorMessage), lvErrorMessage.Length)
            pTextBox.SelectionFont = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            pTextBox.AppendText(vbCrLf)

            ' -1 matches no game ID, so the first result always opens a heading. After that, a
            ' heading is written whenever the game ID differs from the previous result's, so a
            ' game's results share one heading only when they are adjacent.
            Dim lvCurGameId As Short = -1
            Dim lvCurGameSectBeg As Integer
            For Each lvPlacementResult As PlacementResult In lvResultCollection
                If lvCurGameId <> lvPlacementResult.getGame.getID Then
                    lvCurGameId = lvPlacementResult.getGame.getID
                    ' The round shown is taken from the rejected slot, not from the game.
                    lvErrorMessage = "Round " & lvPlacementResult.getTimeSlot.getRound & ", Game " & lvPlacementResult.getGame.getID
                    Dim lvHeadingBeg As Integer = pTextBox.TextLength
                    pTextBox.AppendText(lvErrorMessage)
                    pTextBox.AppendText(" is unplaced because it can't use the following available times:")
                    pTextBox.Select(lvHeadingBeg, lvErrorMessage.Length)
                    pTextBox.SelectionFont = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
                    pTextBox.AppendText(vbCrLf)
                    ' Marks the start of this game's slot lines; every line up to the next heading
                    ' is indented from here.
                    lvCurGameSectBeg = pTextBox.TextLength
                End If

                Dim lvCurMsg As String
                ' Position before the time text, kept so the time can be underlined once its line
                ' is complete.
                Dim lvBullet As Integer = pTextBox.TextLength
                Dim lvTimeString As String = Format(lvPlacementResult.getTimeSlot.getTime, "g") & " @ " & lvPlacementResult.getTimeSlot.getField.Name
                pTextBox.AppendText(lvTimeString)

                For Each lvCurMsg In lvPlacementResult.getMessages
                    pTextBox.AppendText(" - " & lvCurMsg)
                Next

                pTextBox.AppendText(vbCrLf)

                'Add font to points earlier in the textbox
                pTextBox.Select(lvBullet, lvTimeString.Length)
                pTextBox.SelectionFont = New Font("Microsoft Sans Serif", 9, FontStyle.Underline)

                'Indent for better readability
                pTextBox.Select(lvCurGameSectBeg, pTextBox.TextLength - lvCurGameSectBeg)
                ' The selection runs from the section start to the current end, so reapplying it
                ' for each result also covers the lines added since the last pass.
                pTextBox.SelectionIndent = 10
            Next

            'Reset cursor location to beginning
            pTextBox.Select(1, 1)
            pTextBox.Select(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Rounds are numbered from 1 to the highest round, and every counting loop here walks that
    ''' range.
    ''' </summary>
    Public Function getNumRounds() As Short
        Return ivRoundGamesCollection.getHighestRound
    End Function

    Public Function getNumRoundsCompleted() As Short
        Dim lvResult As Short = 0
        For lvCurRound As Short = 1 To getNumRounds()
            If isRoundCompleted(lvCurRound) Then
                lvResult += 1
            End If
        Next
        Return lvResult
    End Function

    ''' <summary>
    ''' A round with no games counts as completed, since 0 equals 0.
    ''' </summary>
    Public Function isRoundCompleted(ByVal pRound As Short) As Boolean
        Return getNumGames(pRound) = getNumPlacedGames(pRound)
    End Function

    Public Function isAllRoundsCompleted() As Boolean
        Return getNumRoundsCompleted() = getNumRounds()
    End Function

    Public Function getNumGames() As Short
        Dim lvResult As Short = 0
        For lvCurRound As Short = 1 To getNumRounds()
            lvResult += getNumGames(lvCurRound)
        Next
        Return lvResult
    End Function

    ''' <summary>
    ''' Counts winners bracket, consolation bracket and pool games only; other round types do not
    ''' affect completion.
    ''' </summary>
    Public Function getNumGames(ByVal pRound As Short) As Short
        Dim lvResult As Short
        lvResult = ivRoundGamesCollection.getRoundGames(pRound, ROUND_TYPE.WINNERS_BRACKET).Count
        lvResult += ivRoundGamesCollection.getRoundGames(pRound, ROUND_TYPE.CONSOLATION_BRACKET).Count
        lvResult += ivRoundGamesCollection.getRoundGames(pRound, ROUND_TYPE.POOL).Count

        Return lvResult
    End Function

    ''' <summary>
    ''' Counts scheduled games over the same three round types as getNumGames, so the two totals can
    ''' be compared.
    ''' </summary>
    Public Function getNumPlacedGames(ByVal pRound As Short) As Short
        Dim lvResult As Short = 0
        For Each lvGame As Game In ivRoundGamesCollection.getRoundGames(pRound, ROUND_TYPE.WINNERS_BRACKET)
            If lvGame.isScheduled Then
                lvResult += 1
            End If
        Next

        For Each lvGame As Game In ivRoundGamesCollection.getRoundGames(pRound, ROUND_TYPE.CONSOLATION_BRACKET)
            If lvGame.isScheduled Then
                lvResult += 1
            End If
        Next

        For Each lvGame As Game In ivRoundGamesCollection.getRoundGames(pRound, ROUND_TYPE.POOL)
            If lvGame.isScheduled Then
                lvResult += 1
            End If
        Next

        Return lvResult
    End Function

    Public Function getNumPlacedGames() As Short
        Dim lvResult As Short = 0
        For lvCurRound As Short = 1 To getNumRounds()
            lvResult += getNumPlacedGames(lvCurRound)
        Next
        Return lvResult
    End Function

    Public Property phase_major() As Short
        Get
            Return ivPhase
        End Get
        Set(ByVal pNew As Short)
            ivPhase = pNew
        End Set
    End Property

    ''' <summary>
    ''' Setting the step always refreshes the summary screen; setting the major phase does not.
    ''' </summary>
    Public Property phase_minor() As Short
        Get
            Return ivStep
        End Get
        Set(ByVal pNew As Short)
            ivStep = pNew
            ivSummery.updateInterface()
        End Set
    End Property

    ''' <summary>
    ''' The major phase is set first and the step second, so the single refresh fired by the step
    ''' setter shows both new values. Example: phase 2 step 4 becomes phase 3 step 1.
    ''' </summary>
    Public Sub incrementPhaseMajor()
        phase_major = phase_major + 1
        phase_minor = 1
    End Sub

    Public Sub incrementPhaseMinor()
        phase_minor = phase_minor + 1
    End Sub

End Class

''' <summary>
''' Lets an organizer define one division's time slots round by round. All edits go to a private
''' deep copy of the tournament's fields, and the copy is written back only when Next passes the
''' all-round check. The caller must call setDivision and setFormResult before showing the form,
''' because Load reads the division and Next writes the result. Load fetches the division's
''' assignable games, builds the field cache, fills both lists and jumps to the first round that
''' needs work. Each Add or Remove recounts the slots, redraws the grid and summary, moves the
''' bracket radio to a type that still needs slots, and refreshes the hint, in that order, because
''' each later step reads the counters the first one sets.
''' </summary>
Public Class TimeslotForm
    Inherits System.Windows.Forms.Form

    Dim ivOpenings() As FieldOpening
    Dim ivFormOpenings As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Used only to preview the slot count for the picker values; its division is set in
    ''' setDivision, so that call must come before any picker change after Load.
    ''' </summary>
    Dim ivWorkingOpening As New FieldOpening ' holds the date and times currently chosen in the pickers

    Dim ivCurrField As Field
    ''' <summary>
    ''' One-based round number; it always equals RoundListBox.SelectedIndex + 1 once doRoundChange
    ''' has finished.
    ''' </summary>
    Dim ivCurrRound As Short ' the current tournament round we are working on
    ''' <summary>
    ''' Like the other two counters below, this is summed over every cached field, including the To
    ''' Be Determined copy, not just the field shown in FieldListBox.
    ''' </summary>
    Dim ivCurrWinSlotCnt As Short ' the number of winners bracket time slots defined on this field so far
    Dim ivCurrConsSlotCnt As Short ' the number of consolation bracket time slots defined on this field so far
    Dim ivCurrPoolSlotCnt As Short ' the number of pool play time slots defined on this field so far

    ''' <summary>
    ''' Set by updateTimeslotCounts from the number of assignable games of this type in the current
    ''' round, so each game needs exactly one slot.
    ''' </summary>
    Dim ivCurrWinSlotReq As Short ' the number of winners bracket time slots required
    Dim ivCurrConsSlotReq As Short ' the number of consolation bracket time slots required
    Dim ivCurrPoolSlotReq As Short ' the number of pool play time slots required

    ''' <summary>
    ''' Deep copies of every tournament field in collection order, followed by a copy of the To Be
    ''' Determined field as the last entry; persistFieldCache relies on this order.
    ''' </summary>
    Dim ivFieldCache As New FieldCollection
    ''' <summary>
    ''' False while Load is building the form, so that events fired by filling the lists and pickers
    ''' do not redraw the grid or the hint against half-built state.
    ''' </summary>
    Dim ivLoaded As Boolean
    ''' <summary>
    ''' Set on every Add and Remove.
    ''' </summary>
    Dim ivDirty As Boolean 'Indicates if the form was modified or not
    Dim ivDivision As Division
    ''' <summary>
    ''' Assignable games of the division grouped by round and bracket type, fetched once in Load;
    ''' every "required" figure on this form comes from it.
    ''' </summary>
    Dim ivAllGames As RoundGamesCollection
    ''' <summary>
    ''' Object owned by the caller, through which the form reports whether the organizer accepted
    ''' the slots.
    ''' </summary>
    Dim ivFormResult As FormResult

    Public Sub New()
        InitializeComponent()
        ' The Back button is wired here by AddHandler, while the other controls use Handles
        ' clauses.
        AddHandler BackButton.Click, AddressOf BackButton_Click
    End Sub

    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ' Reset to NONE so that closing by any route other than a successful Next leaves the
        ' caller with no acceptance.
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Me.Close()
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        ' Nothing is saved and the form stays open unless every round has at least enough slots of
        ' every type and the organizer accepts any warnings about extras.
        If (checkRoundSums()) Then
            AppController.mousePointerToHourGlass()
            ' The cache is copied back before the result is marked ACCEPTED, so a caller that sees
            ' ACCEPTED already has the new slots in the tournament data.
            persistFieldCache()
            ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
            Me.Close()
        End If
    End Sub

    Public Sub setDivision(ByVal pDivision As Division)
        ivDivision = pDivision
        ivWorkingOpening.setDivision(pDivision)
    End Sub

    ''' <summary>
    ''' Copies each cached field back over the tournament field at the same index, then copies the
    ''' last cache entry over the To Be Determined field. This only lines up because
    ''' createLocalCache added the fields in the same order and put the To Be Determined copy last.
    ''' </summary>
    Private Sub persistFieldCache()
        ' take the local copy of timeslots and save it in the official data structures
        Dim i As Short

        i = 0
        Do While i < ivTournament.getFieldCollection().Count 'Include all the fields in the On-Hand data
            Dim lField As Field = ivTournament.getFieldCollection().item(i)
            lField.deepCopy(ivFieldCache.item(i))
            i = i + 1
        Loop
        ' When the loop ends, i equals the field count, which is exactly the index of the To Be
        ' Determined copy in the cache.
        ivTournament.getFieldCollection().ToBeDetermined.deepCopy(ivFieldCache.item(i))
    End Sub ' persistFieldCache

    'Returns true if all round have enough assigned time slots
    Private Function checkRoundSums() As Boolean
        ' Starts true and becomes false on any shortage, or when the organizer answers No to the
        ' warnings. Shortages block outright, while extra slots only warn.
        Dim lOK As Boolean = True
        Dim lRound As Short
        Dim lEnteredConsSlotsCnt As Short
        Dim lReqConSlotCnt As Short
        Dim lEnteredWinSlotsCnt As Short
        Dim lReqWinSlotCnt As Short
        Dim lEnteredPoolSlotsCnt As Short
        Dim lReqPoolSlotCnt As Short
        Dim lField As Field
        Dim lHasWarnings As Boolean = False
        Dim lMessage As String = ""

        ' Checks every round from 1 up to the highest round with assignable games; rounds with no
        ' games of a type need zero slots of that type.
        For lRound = 1 To ivDivision.GameGetter.getAssignableRoundGames().getHighestRound
            lEnteredWinSlotsCnt = 0
            lEnteredConsSlotsCnt = 0
            lEnteredPoolSlotsCnt = 0
            ' Totals cover all cached fields, so slots for one round may be spread over several
            ' playing areas.
            For Each lField In ivFieldCache
                lEnteredWinSlotsCnt = lEnteredWinSlotsCnt + lField.getFieldOpenings.countTimeSlots(lRound, ROUND_TYPE.WINNERS_BRACKET, ivDivision)
                lEnteredConsSlotsCnt = lEnteredConsSlotsCnt + lField.getFieldOpenings.countTimeSlots(lRound, ROUND_TYPE.CONSOLATION_BRACKET, ivDivision)
                lEnteredPoolSlotsCnt = lEnteredPoolSlotsCnt + lField.getFieldOpenings.countTimeSlots(lRound, ROUND_TYPE.POOL, ivDivision)
            Next

            ' For example, if round 2 has 4 winners bracket games but only 3 slots were entered,
            ' an error is added; with 5 slots entered, a warning is added instead.
            lReqWinSlotCnt = ivAllGames.getRoundGames(lRound, ROUND_TYPE.WINNERS_BRACKET).Count()
            lReqConSlotCnt = ivAllGames.getRoundGames(lRound, ROUND_TYPE.CONSOLATION_BRACKET).Count()
            lReqPoolSlotCnt = ivAllGames.getRoundGames(lRound, ROUND_TYPE.POOL).Count()

            'Check Winners Bracket
            If lReqWinSlotCnt > lEnteredWinSlotsCnt Then
                lOK = False
                lMessage = lMessage & "Error: Round " & lRound & ", Winners Bracket- Not enough time slots" & vbCr
            ElseIf lReqWinSlotCnt < lEnteredWinSlotsCnt Then
                lHasWarnings = True
                lMessage = lMessage & "(Warning): Round " & lRound & ", Winners Bracket- Too many time slots" & vbCr
            End If

            'Check Consolation
            If lReqConSlotCnt > lEnteredConsSlotsCnt Then
                lOK = False
                lMessage = lMessage & "Error: Round " & lRound & ", Consolation Bracket- Not enough time slots" & vbCr
            ElseIf lReqConSlotCnt < lEnteredConsSlotsCnt Then
                lHasWarnings = True
                lMessage = lMessage & "(Warning): Round " & lRound & ", Consolation Bracket- Too many time slots" & vbCr
            End If

            'Check Pool Games
            If lReqPoolSlotCnt > lEnteredPoolSlotsCnt Then
                lOK = False
                lMessage = lMessage & "Error: Round " & lRound & ", Pool Games- Not enough time slots" & vbCr
            ElseIf lReqPoolSlotCnt < lEnteredPoolSlotsCnt Then
                lHasWarnings = True
                lMessage = lMessage & "(Warning): Round " & lRound & ", Pool Games- Too many time slots" & vbCr
            End If
        Next

        ' provide the proper feedback depending on whether there are errors or warnings
        If (lOK = False) Then
            lMessage = "Please correct following problems before proceeding:" & vbCr & lMessage
            MsgBox(lMessage)
        ElseIf lHasWarnings Then
            lMessage = "Please review the following warnings:" & vbCr & lMessage
            lMessage = lMessage & vbCr & "Do you wish to ignore these warnings and continue?"
            ' Answering No turns the warnings into a refusal, so the form stays open.
            If (MsgBox(lMessage, MsgBoxStyle.YesNo) = MsgBoxResult.No) Then
                lOK = False
            End If
        End If

        Return lOK
    End Function


    Private Sub TimeslotForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Flags are reset first, so that selection events raised while the lists are filled do no
        ' display work.
        ivDirty = False
        ivLoaded = False

        ' Must come before initializeListBoxes and recommendRound, both of which read the highest
        ' round and game counts from ivAllGames.
        ivAllGames = ivDivision.GameGetter.getAssignableRoundGames
        formatGrid()
        ' Must come before initializeListBoxes, because the field list is bound to the cache this
        ' builds.
        createLocalCache()
        initializeListBoxes()
        ' Set before the round change so that displayRoundInfo and doNextStepHint actually draw
        ' this time.
        ivLoaded = True
        Dim lRecommended As Short = recommendRound()
        ' Zero means every round is already satisfied, so the form opens on round 1.
        If (lRecommended = 0) Then
            doRoundChange(1) ' if no rounds recommended- send to ROUND 1
        Else
            doRoundChange(lRecommended)
        End If


        ' The first hint is computed only after the round is fully set up, because it reads the
        ' counters that doRoundChange fills.
        doNextStepHint(False)
        AppController.mousePointerToNormal()
    End Sub

    ''' <summary>
    ''' Builds ivFieldCache from the tournament's fields so that edits can be thrown away if the
    ''' form is not accepted.
    ''' </summary>
    Private Sub createLocalCache()
        ' Make a local time slot structure which we use to customize for a particular division
        ' As timeslots are applied to specific divisions, the data is maintained in - DIVISION FORMAT-
        ' Created here is a copy of the teamsheets in - FIELD FORMAT-
        ' Once completed- the local format is converted to the Division format which is stored persistently

        Dim lField As Field
        Dim lNewField As Field

        ' First delete any "dead" division-format teamsheets
        ivTournament.getFieldCollection().resetToBeDeterminedTimeSlots(ivDivision)

        ' then remove them so they will be not be duplicated while copying to make local structure

        ivTournament.getFieldCollection().trimFieldOpenings(ivDivision)

        ' copy from main structure to local structure
        For Each lField In ivTournament.getFieldCollection()
            lNewField = New Field
            lNewField.deepCopy(lField)
            ivFieldCache.addExisting(lNewField)
        Next

        ' Make sure to do it for For TBD/playoff fields
        lNewField = New Field
        lNewField.deepCopy(ivTournament.getFieldCollection().ToBeDetermined)

        ivFieldCache.addExisting(lNewField)
    End Sub

    ''' <summary>
    ''' Fills the round list with "Round 1" to "Round N", so list index k always means round k + 1.
    ''' It also binds the field list to the cache.
    ''' </summary>
    Private Sub initializeListBoxes()
        'initialize the round listbox
        Dim i As Short
        For i = 1 To ivAllGames.getHighestRound
            RoundListBox.Items.Add("Round " & i)
        Next

        ' initialize field listbox and set current field (if any)
        FieldListBox.DataSource = ivFieldCache
        FieldListBox.DisplayMember = "Name"
        FieldListBox.SelectedIndex = 0
        ivCurrField = FieldListBox.SelectedItem
    End Sub

    ''' <summary>
    ''' Writes the five header captions into row 0 and sets the column widths, which MSFlexGrid
    ''' measures in twips.
    ''' </summary>
    Private Sub formatGrid()
        ' setup the flex grid- notice the 'rows' property was set to '1' in the properties screen
        '     That means our "ghost row" is always present

        FieldOpenGrid.Row = 0 ' header row (0) column 0
        FieldOpenGrid.Col = 0
        FieldOpenGrid.Text = "Date"
        FieldOpenGrid.CellAlignment = 3 ' 3 = left center justification
        FieldOpenGrid.Col = 1
        FieldOpenGrid.Text = "Open"
        FieldOpenGrid.CellAlignment = 3
        FieldOpenGrid.Col = 2
        FieldOpenGrid.Text = "Close"
        FieldOpenGrid.CellAlignment = 3
        FieldOpenGrid.Col = 3
        FieldOpenGrid.Text = "Slots"
        FieldOpenGrid.CellAlignment = 3
        FieldOpenGrid.Col = 4
        FieldOpenGrid.Text = "Bracket"
        FieldOpenGrid.CellAlignment = 3

        FieldOpenGrid.ColWidth(0) = 1000
        FieldOpenGrid.ColWidth(1) = 1000
        FieldOpenGrid.ColWidth(2) = 1000
        FieldOpenGrid.ColWidth(3) = 500
        FieldOpenGrid.ColWidth(4) = 750
    End Sub ' formatGrid

    ''' <summary>
    ''' Rebuilds the grid for the current field, round and division, then refreshes the summary
    ''' labels, which read the counters set by updateTimeslotCounts.
    ''' </summary>
    Private Sub displayRoundInfo()
        ' load the grid with proper time slots
        Dim lOpening As FieldOpening

        If Not ivLoaded Then Exit Sub ' no use doing anything until form is ready

        ' Only header row 0 remains after this, so the n-th listed opening lands in grid row n;
        ' RemoveButton_Click relies on this when it passes grid row numbers as indexes.
        FieldOpenGrid.Rows = 1 ' remove all but header and "ghost" row

        ' load up grid with the time slots of the current field, round and division
        For Each lOpening In ivCurrField.getFieldOpenings.getByRound(ivCurrRound, ivDivision)

            ' Openings of other divisions are skipped, so the grid only ever shows this division's
            ' slots.
            If lOpening.getDivision.isEqual(ivDivision) Then

                FieldOpenGrid.Rows = FieldOpenGrid.Rows + 1 ' add row to grid
                ' The new row is made current, so the Text assignments below fill its cells.
                FieldOpenGrid.Row = FieldOpenGrid.Rows - 1

                FieldOpenGrid.Col = 0
                FieldOpenGrid.Text = Format(lOpening.SlotDate, "Short Date")

                FieldOpenGrid.CellAlignment = 6 ' 6 = center center justification
                FieldOpenGrid.Col = 1
                FieldOpenGrid.Text = Format(lOpening.OpenTime, "Medium Time")

                FieldOpenGrid.Col = 2
                FieldOpenGrid.Text = Format(lOpening.CloseTime, "Medium Time")

                FieldOpenGrid.Col = 3
                FieldOpenGrid.Text = lOpening.getNumberOfTimeSlots
                FieldOpenGrid.CellAlignment = 3

                ' show the bracket type of the time slot
                If (lOpening.getRoundType() = ROUND_TYPE.WINNERS_BRACKET) Then
                    FieldOpenGrid.Col = 4
                    FieldOpenGrid.Text = "W"
                ElseIf (lOpening.getRoundType() = ROUND_TYPE.CONSOLATION_BRACKET) Then
                    FieldOpenGrid.Col = 4
                    FieldOpenGrid.Text = "C"
                Else
                    FieldOpenGrid.Col = 4
                    FieldOpenGrid.Text = "P"
                End If
            End If
        Next lOpening

        ' Return the current cell to the header row so no data row counts as selected after a redraw.
        FieldOpenGrid.Row = 0

        displayRoundSummery()
    End Sub ' displayRoundInfo

    ''' <summary>
    ''' Shows the current round's required and entered counts for all three bracket types. Both
    ''' labels of a type turn blue only when they are exactly equal, so too many slots stays black
    ''' just like too few.
    ''' </summary>
    Private Sub displayRoundSummery()
        Dim lAllowNext As Boolean ' Indicates if we need to enable the next button

        ' Round Data- label captions, values and colors
        '     Satisfied values are shown in blue.

        RoundSummeryLabel.Text = RoundListBox.SelectedItem & " Summary"

        ' For example, 3 winners games required with 3 slots entered gives blue 3 and 3; 3
        ' required with 4 entered stays black.
        WinReqLabel.Text = ivCurrWinSlotReq
        ConReqLabel.Text = ivCurrConsSlotReq
        PoolReqLabel.Text = ivCurrPoolSlotReq

        WinAvailLabel.Text = ivCurrWinSlotCnt
        ConAvailLabel.Text = ivCurrConsSlotCnt
        PoolAvailLabel.Text = ivCurrPoolSlotCnt


        ' Starts true and is cleared by any type that is not exactly met; its only effect is the
        ' colour of the summary heading.
        lAllowNext = True

        If ivCurrPoolSlotReq = ivCurrPoolSlotCnt Then
            PoolAvailLabel.ForeColor = System.Drawing.Color.Blue
            PoolReqLabel.ForeColor = System.Drawing.Color.Blue
        Else
            lAllowNext = False
            PoolAvailLabel.ForeColor = System.Drawing.Color.Black
            PoolReqLabel.ForeColor = System.Drawing.Color.Black
        End If

        If ivCurrConsSlotReq = ivCurrConsSlotCnt Then
            ConReqLabel.ForeColor = System.Drawing.Color.Blue
            ConAvailLabel.ForeColor = System.Drawing.Color.Blue
        Else
            lAllowNext = False
            ConReqLabel.ForeColor = System.Drawing.Color.Black
            ConAvailLabel.ForeColor = System.Drawing.Color.Black
        End If

        If ivCurrWinSlotReq = ivCurrWinSlotCnt Then
            WinAvailLabel.ForeColor = System.Drawing.Color.Blue
            WinReqLabel.ForeColor = System.Drawing.Color.Blue
        Else
            lAllowNext = False
            WinAvailLabel.ForeColor = System.Drawing.Color.Black
            WinReqLabel.ForeColor = System.Drawing.Color.Black
        End If


        If lAllowNext Then
            RoundSummeryLabel.ForeColor = System.Drawing.Color.Blue
        Else
            RoundSummeryLabel.ForeColor = System.Drawing.Color.Black
        End If
    End Sub ' displayRoundSummery

    Private Sub RoundListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoundListBox.SelectedIndexChanged
        ' The listbox is the single route for every round change, including doRoundChange and the
        ' Next Round button, which both set SelectedIndex and end up here.
        doRoundChange(RoundListBox.SelectedIndex + 1) ' the plus one is because the selected index starts at 0, while our rounds start at 1
        doNextStepHint(False)
    End Sub

    ''' <summary>
    ''' Recomputes the six counters for ivCurrRound. Most other refresh methods read these counters,
    ''' so this must run first after any slot or round change.
    ''' </summary>
    Private Sub updateTimeslotCounts()
        ivCurrWinSlotReq = ivAllGames.getRoundGames(ivCurrRound, ROUND_TYPE.WINNERS_BRACKET).Count
        ivCurrConsSlotReq = ivAllGames.getRoundGames(ivCurrRound, ROUND_TYPE.CONSOLATION_BRACKET).Count
        ivCurrPoolSlotReq = ivAllGames.getRoundGames(ivCurrRound, ROUND_TYPE.POOL).Count

        ivCurrWinSlotCnt = 0
        ivCurrConsSlotCnt = 0
        ivCurrPoolSlotCnt = 0

        ' Summed over all cached fields, so switching the displayed field alone does not change
        ' these totals.
        For Each lField As Field In ivFieldCache
            ivCurrWinSlotCnt = ivCurrWinSlotCnt + lField.getFieldOpenings.countTimeSlots(ivCurrRound, ROUND_TYPE.WINNERS_BRACKET, ivDivision)
            ivCurrConsSlotCnt = ivCurrConsSlotCnt + lField.getFieldOpenings.countTimeSlots(ivCurrRound, ROUND_TYPE.CONSOLATION_BRACKET, ivDivision)
            ivCurrPoolSlotCnt = ivCurrPoolSlotCnt + lField.getFieldOpenings.countTimeSlots(ivCurrRound, ROUND_TYPE.POOL, ivDivision)
        Next
    End Sub

    Private Sub FieldListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FieldListBox.SelectedIndexChanged
        ' Rebinding or clearing the list can raise this event with nothing selected.
        If (FieldListBox.SelectedItem Is Nothing) Then Return

        ivCurrField = FieldListBox.SelectedItem
        updateTimeslotCounts()
        displayRoundInfo()
    End Sub

    ''' <summary>
    ''' Previews how many slots the picker values would give, without adding anything.
    ''' </summary>
    Private Sub updateTimeSlotLabel()
        ' TimeValue on the string form keeps only the time of day, and the date comes from the
        ' calendar selection instead.
        ivWorkingOpening.CloseTime = TimeValue(CStr(AxDTPicker2.Value))
        ivWorkingOpening.OpenTime = TimeValue(CStr(AxDTPicker1.Value))
        ivWorkingOpening.SlotDate = MonthCalendar1.SelectionStart
        SlotCountLabel.Text = "Time Slots: " & ivWorkingOpening.getNumberOfTimeSlots
    End Sub

    ''' <summary>
    ''' Builds a new opening from the pickers, the calendar, the current field and round, and the
    ''' chosen bracket type, then adds it to the cached field only if validateOpening accepts it
    ''' against the whole cache.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        ' extract slot dates and times from picker fields and effectively 'write' into time slot- it does not have to valid at this point- just represent what the user intended
        Dim lTimeSlot As New FieldOpening

        lTimeSlot.CloseTime = TimeValue(CStr(AxDTPicker2.Value))
        lTimeSlot.OpenTime = TimeValue(CStr(AxDTPicker1.Value))
        lTimeSlot.SlotDate = MonthCalendar1.SelectionStart
        lTimeSlot.Field = ivCurrField
        lTimeSlot.Round = ivCurrRound
        lTimeSlot.setDivision(ivDivision)
        If WinnerRadioButton.Checked Then
            lTimeSlot.setRoundType(ROUND_TYPE.WINNERS_BRACKET)
        ElseIf PoolRadioButton.Checked Then
            lTimeSlot.setRoundType(ROUND_TYPE.POOL)
        Else
            lTimeSlot.setRoundType(ROUND_TYPE.CONSOLATION_BRACKET)
        End If

        ' try to add it to the datastructure, if successful show it in the grid and then update variables
        If (validateOpening(lTimeSlot, ivFieldCache, ivDivision)) Then
            ' Only the cached copy of the field changes here; the tournament data is untouched
            ' until persistFieldCache runs.
            ivCurrField.addOpening(lTimeSlot)
            ivDirty = True
            ivDivision.setDirty(True)

            ' Recounting must come before the redraw and the radio auto-selection, because both
            ' read the refreshed counters.
            updateTimeslotCounts()
            displayRoundInfo()
            autoSelectTimeSlotType()
            doNextStepHint(True)
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected grid rows from the current field's openings for this division and
    ''' round, then refreshes the form the same way Add does.
    ''' </summary>
    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        ' remove the selected time slots of the current division and round, then update data structures

        ' This function has to do a reverse decrement thru the time slots
        '    because each removal will take the next slot and shift it into the 'empty' one removed- thus everything will move 1 up
        '    if you start at the highest time slot you wont have anymore problems from shifts
        Dim i As Integer
        Dim lStart, lStop As Integer

        ' Row 0 is the header, so a value below 1 means no data row is selected.
        If (FieldOpenGrid.Row < 1) Then Exit Sub ' no need to execute unless user has selected a cell
        ' Row and RowSel can come in either order depending on the drag direction, so they are
        ' sorted into lStart and lStop. For example, dragging from row 4 up to row 2 gives lStart
        ' 2 and lStop 4.
        If (FieldOpenGrid.Row > FieldOpenGrid.RowSel) Then
            lStart = FieldOpenGrid.RowSel
            lStop = FieldOpenGrid.Row
        Else
            lStop = FieldOpenGrid.RowSel
            lStart = FieldOpenGrid.Row
        End If

        ' Removes rows 4, 3 and 2 in that order in the example above, so earlier removals never
        ' shift a row that has not been removed yet.
        For i = lStop To lStart Step -1
            ivDirty = True
            ivCurrField.getFieldOpenings.remove(ivDivision, ivCurrRound, i)
        Next

        ' then drive the recalculation engine to get the time slot counts

        updateTimeslotCounts()

        ' and redisplay the gui info
        displayRoundInfo()
        autoSelectTimeSlotType()
        doNextStepHint(True)
    End Sub

    ''' <summary>
    ''' Every round change is applied only when the listbox already shows that round; otherwise the
    ''' listbox is moved, and its event calls back in.
    ''' </summary>
    Private Sub doRoundChange(ByVal pRound As Short)

        ' During Load the selected index is -1, so the first call always takes the Else branch and
        ' is handled by the re-entrant call from the event.
        If pRound = RoundListBox.SelectedIndex + 1 Then ' make sure I dont freak out over not triggered by listbox events
            ivCurrRound = pRound
            updateTimeslotCounts()
            displayRoundInfo() ' update formatting/label information
            ' Enabling the bracket options comes last, because autoSelectTimeSlotType inside it
            ' reads the counters refreshed just above.
            enableRound(ivCurrRound)
        Else
            RoundListBox.SelectedIndex = pRound - 1
            ' Warning: this also has the 'side-effect' of triggering an event.
            ' Since the listbox change event calls this function again- there is no need to continue as THAT branch of the code will handle things
        End If

    End Sub

    ''' <summary>
    ''' Sets the hint text and the Next Round button from the current round's counters. A round that
    ''' is fully met points to the next round that needs work, and one that is not met shows what
    ''' the checked bracket type still lacks.
    ''' </summary>
    Private Sub doNextStepHint(ByVal pPrompt As Boolean)
        Dim lDiff As Short ' # of needed slots
        Dim lfinished As Boolean
        Dim lNewRound As Short

        pPrompt = False

        If (ivLoaded = False) Then Exit Sub

        ' The round counts as finished only if all three types match exactly; an excess in any
        ' type keeps it unfinished.
        If (ivCurrWinSlotReq = ivCurrWinSlotCnt) And (ivCurrConsSlotReq = ivCurrConsSlotCnt) And (ivCurrPoolSlotReq = ivCurrPoolSlotCnt) Then
            lfinished = True
            lNewRound = recommendRound
            ' Zero from recommendRound means no round needs any change, so there is no other round
            ' to jump to.
            If (lNewRound = 0) Then
                NextRoundButton.Enabled = False
                HintLabel.Text = "All of your time requirements have been satisfied." & vbCr & "You may now press 'Next' to continue"
            Else
                ' Next Round is disabled when the recommendation is the round already shown.
                If (ivCurrRound = lNewRound) Then
                    NextRoundButton.Enabled = False
                Else

                    NextRoundButton.Enabled = True
                End If

                ' When a prompt is asked for, the organizer is offered a jump to the recommended
                ' round through doRoundChange.
                If (pPrompt) Then
                    HintLabel.Text = "Round " & ivCurrRound & " time requirements have been satisfied."
                    If (MsgBox("Round " & ivCurrRound & " time requirements have now been satisfied." & vbCr & vbCr & _
                              "Round " & lNewRound & " could use some adjustment. Would you like to go there now?", MsgBoxStyle.YesNo, _
                              ("Round " & ivCurrRound & " now satisfied")) = MsgBoxResult.Yes) Then
                        doRoundChange(lNewRound)
                    End If
                Else
                    HintLabel.Text = "Round " & ivCurrRound & " time requirements have been satisfied. Round " & lNewRound & " could use some adjustment."
                End If

            End If

        End If

        ' When the round is not finished, the Next Round button keeps whatever state it had
        ' before.
        If (Not lfinished) Then
            If (PoolRadioButton.Checked) Then 'we are dealing with Pool games
                ' lDiff is required minus entered. For example, 5 pool games with 3 slots gives
                ' "needs 2 more", and 5 games with 7 slots gives "has 2 too many".
                lDiff = ivCurrPoolSlotReq - ivCurrPoolSlotCnt
                If lDiff > 0 Then 'We need more slots
                    HintLabel.Text = "Round " & ivCurrRound & ": pool play needs " & lDiff & " more time slot(s)."
                ElseIf lDiff < 0 Then
                    HintLabel.Text = "Round " & ivCurrRound & ": pool play has " & Math.Abs(lDiff) & " too many time slot(s)."
                Else
                    HintLabel.Text = "Round " & ivCurrRound & ": pool play time slot requirements have been satisfied."
                End If
            ElseIf (WinnerRadioButton.Checked) Then 'we are dealing with Winners Bracket
                lDiff = ivCurrWinSlotReq - ivCurrWinSlotCnt
                If lDiff > 0 Then 'We need more slots
                    HintLabel.Text = "Round " & ivCurrRound & ": winners bracket needs " & lDiff & " more time slot(s)."
                ElseIf lDiff < 0 Then
                    HintLabel.Text = "Round " & ivCurrRound & ": winners bracket has " & Math.Abs(lDiff) & " unneeded time slot(s)."
                Else
                    HintLabel.Text = "Round " & ivCurrRound & ": winners bracket time slot requirements have been satisfied."
                End If
            ElseIf (LooserRadioButton.Checked) Then 'we are dealing with Consolation Bracket
                lDiff = ivCurrConsSlotReq - ivCurrConsSlotCnt
                If lDiff > 0 Then 'We need more slots
                    HintLabel.Text = "Round " & ivCurrRound & ": consolation bracket needs " & lDiff & " more time slot(s)."
                ElseIf lDiff < 0 Then
                    HintLabel.Text = "Round " & ivCurrRound & ": consolation bracket  has " & Math.Abs(lDiff) & " unneeded time slot(s)."
                Else
                    HintLabel.Text = "Round " & ivCurrRound & ": consolation bracket time slot requirements have been satisfied."
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Two passes: the first finds the lowest round with any shortage. Only if there is none does
    ''' the second find the lowest round with extra slots. For example, if round 1 has extras and
    ''' round 3 is short, the result is 3.
    ''' </summary>
    Private Function recommendRound() As Short
        ' rounds that need more slots are suggested first,
        ' then rounds that have too many time slots

        ' returns 0 if no suggestions are required (all rounds satisfied)
        ' if multiple rounds need changing- it returns the lowest needed round

        Dim i As Short
        Dim lSuggestion As Short
        i = 1
        lSuggestion = 0

        ' The loop stops at the first match, so the lowest problem round wins.
        Do While i <= ivAllGames.getHighestRound And lSuggestion = 0 'we only want to find the first problem area this helps the user work from
            If suggestNeededCount(i) > 0 Then
                lSuggestion = i
            End If
            i = i + 1
        Loop

        If (lSuggestion = 0) Then ' no need- look for too many time slots
            i = 1
            lSuggestion = 0
            Do While i <= ivAllGames.getHighestRound And lSuggestion = 0 'we only want to find the first problem area this helps the user work from
                If suggestNeededCount(i) < 0 Then 'Found a problem area
                    lSuggestion = i
                End If
                i = i + 1
            Loop
        End If


        Return (lSuggestion)
    End Function

    ''' <summary>
    ''' Returns the largest shortage among the three types if any type is short. If none is short,
    ''' it returns the largest excess as a negative number, and 0 if every type matches.
    ''' </summary>
    Private Function suggestNeededCount(ByVal pRound As Short) As Short
        ' Given a round #, this function indicates how many more time slots are required
        ' a positve number indicates time is required

        ' a negative number indicates too many time slots were assigned

        Dim lRequiredWin As Short ' the number of winners bracket slots required
        Dim lRequiredCon As Short ' the number of consolation bracket slots required
        Dim lRequiredPool As Short ' the number of pool play slots required

        Dim lField As Field
        Dim lWinnersEnteredSlots As Short ' user entered slots for winners bracket
        Dim lConsEnteredSlots As Short ' user entered slots for consolation play bracket
        Dim lPoolEnteredSlots As Short ' user entered slots for pooling playing

        Dim lDifference As Short ' used to keep track of games per round- per field

        ' get a count of the # of games by playoff type
        lRequiredWin = ivAllGames.getRoundGames(pRound, ROUND_TYPE.WINNERS_BRACKET).Count
        lRequiredCon = ivAllGames.getRoundGames(pRound, ROUND_TYPE.CONSOLATION_BRACKET).Count
        lRequiredPool = ivAllGames.getRoundGames(pRound, ROUND_TYPE.POOL).Count

        lWinnersEnteredSlots = 0
        lConsEnteredSlots = 0
        lPoolEnteredSlots = 0

        ' total up the # of user defined games in total
        For Each lField In ivFieldCache
            lWinnersEnteredSlots = lWinnersEnteredSlots + lField.getFieldOpenings.countTimeSlots(pRound, ROUND_TYPE.WINNERS_BRACKET, ivDivision)
            lConsEnteredSlots = lConsEnteredSlots + lField.getFieldOpenings.countTimeSlots(pRound, ROUND_TYPE.CONSOLATION_BRACKET, ivDivision)
            lPoolEnteredSlots = lPoolEnteredSlots + lField.getFieldOpenings.countTimeSlots(pRound, ROUND_TYPE.POOL, ivDivision)
        Next

        ' are time slots required?
        lDifference = 0
        If (lDifference < lRequiredWin - lWinnersEnteredSlots) Then
            lDifference = lRequiredWin - lWinnersEnteredSlots
        End If
        If (lDifference < lRequiredCon - lConsEnteredSlots) Then
            lDifference = lRequiredCon - lConsEnteredSlots
        End If
        If (lDifference < lRequiredPool - lPoolEnteredSlots) Then
            lDifference = lRequiredPool - lPoolEnteredSlots
        End If

        ' if no time slot is required- is there too many time slots?
        If (lDifference = 0) Then

            If (lDifference > lRequiredWin - lWinnersEnteredSlots) Then
                lDifference = lRequiredWin - lWinnersEnteredSlots
            End If
            If (lDifference > lRequiredCon - lConsEnteredSlots) Then
                lDifference = lRequiredCon - lConsEnteredSlots
            End If
            If (lDifference > lRequiredPool - lPoolEnteredSlots) Then
                lDifference = lRequiredPool - lPoolEnteredSlots
            End If

        End If
        Return (lDifference)
    End Function

    ''' <summary>
    ''' Enables only the bracket types that have games in pRound, then moves the radio off a type
    ''' that is now disabled or already met.
    ''' </summary>
    Private Sub enableRound(ByVal pRound As Short)
        enablePoolOptions(ivAllGames.hasPoolGames(pRound))
        enableWinnerOptions(ivAllGames.hasWinBracketGames(pRound))
        enableConsolationOptions(ivAllGames.hasConsolationBracketGames(pRound))
        autoSelectTimeSlotType()
    End Sub


    Private Sub enablePoolOptions(ByVal pEnable As Boolean)
        ' enables or disables all the pool timeslot configuration options
        PoolRadioButton.Enabled = pEnable
        PoolAvailLabel.Enabled = pEnable
        PoolReqLabel.Enabled = pEnable
        PoolTitleLablel.Enabled = pEnable
    End Sub

    Private Sub enableWinnerOptions(ByVal pEnable As Boolean)
        ' enables or disables all the winning teams time slot options
        WinnerRadioButton.Enabled = pEnable
        WinTitleLabel.Enabled = pEnable
        WinAvailLabel.Enabled = pEnable
        WinReqLabel.Enabled = pEnable

    End Sub

    Private Sub enableConsolationOptions(ByVal pEnable As Boolean)
        ' enables or disables all the consolation teams time slot options
        LooserRadioButton.Enabled = pEnable
        ConReqLabel.Enabled = pEnable
        ConAvailLabel.Enabled = pEnable
        ConTitleLablel.Enabled = pEnable

    End Sub

    ''' <summary>
    ''' Runs in two stages. First the checked radio is moved away from a type with no games this
    ''' round; then it is moved from a type that is already met to one still short. Within each
    ''' stage a later assignment overrides an earlier one, so pool wins over consolation, which wins
    ''' over winners.
    ''' </summary>
    Private Sub autoSelectTimeSlotType()
        ' selects which radio button we are working with based on remaining information
        ' checks to make sure the round we are magically changing to has a win option available

        If WinnerRadioButton.Checked And Not ivAllGames.hasWinBracketGames(ivCurrRound) Then 'If we are currently in the win bracket area but no winner games go to a different area
            If ivAllGames.hasConsolationBracketGames(ivCurrRound) Then
                LooserRadioButton.Checked = True
            End If
            If ivAllGames.hasPoolGames(ivCurrRound) Then
                PoolRadioButton.Checked = True
            End If
        ElseIf LooserRadioButton.Checked And Not ivAllGames.hasConsolationBracketGames(ivCurrRound) Then 'If we are currently in the consolation  bracket area but no loser games go to a different area
            If ivAllGames.hasWinBracketGames(ivCurrRound) Then
                WinnerRadioButton.Checked = True
            End If
            If ivAllGames.hasPoolGames(ivCurrRound) Then
                PoolRadioButton.Checked = True
            End If
        ElseIf PoolRadioButton.Checked And Not ivAllGames.hasPoolGames(ivCurrRound) Then 'If we are currently in the pool area but no pool games go to a different area
            If ivAllGames.hasWinBracketGames(ivCurrRound) Then
                WinnerRadioButton.Checked = True
            End If
            If ivAllGames.hasConsolationBracketGames(ivCurrRound) Then
                LooserRadioButton.Checked = True
            End If
        End If

        'If we have all needed slots go to any open area
        If ivCurrWinSlotReq <= ivCurrWinSlotCnt And WinnerRadioButton.Checked Or _
            ivCurrConsSlotReq <= ivCurrConsSlotCnt And LooserRadioButton.Checked Or _
            ivCurrPoolSlotReq <= ivCurrPoolSlotCnt And PoolRadioButton.Checked Then

            If ivCurrWinSlotReq > ivCurrWinSlotCnt Then
                WinnerRadioButton.Checked = True
            End If
            If ivCurrConsSlotReq > ivCurrConsSlotCnt Then
                LooserRadioButton.Checked = True
            End If
            If ivCurrPoolSlotReq > ivCurrPoolSlotCnt Then
                PoolRadioButton.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the button being cleared and the button being set, so one
    ''' switch refreshes the hint twice, each time from the current radio state.
    ''' </summary>
    Private Sub PoolRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PoolRadioButton.CheckedChanged
        doNextStepHint(False)
    End Sub

    Private Sub WinnerRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinnerRadioButton.CheckedChanged
        doNextStepHint(False)
    End Sub

    Private Sub LooserRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LooserRadioButton.CheckedChanged
        doNextStepHint(False)
    End Sub

    Private Sub NextRoundButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextRoundButton.Click
        ' Moving the list selection raises its change event, which performs the actual round
        ' switch. doNextStepHint disables this button when recommendRound returns 0 or returns the
        ' round already shown.
        RoundListBox.SelectedIndex = recommendRound() - 1
    End Sub

    ''' <summary>
    ''' Guarded by ivLoaded, because the designer sets picker values during construction, before
    ''' setDivision has given ivWorkingOpening a division.
    ''' </summary>
    Private Sub AxDTPicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxDTPicker1.ValueChanged
        If (ivLoaded) Then
            updateTimeSlotLabel()
        End If
    End Sub

    Private Sub AxDTPicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxDTPicker2.ValueChanged
        If (ivLoaded) Then
            updateTimeSlotLabel()
        End If
    End Sub
End Class

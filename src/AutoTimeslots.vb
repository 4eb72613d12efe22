Public Class AutoTimeslots : Inherits System.Windows.Forms.Form
    Private ivOpenings() As FieldOpening
    Private ivFormOpenings As New Collection
    ''' <summary>
    ''' Scratch opening used only to preview the slot count for the current picker and calendar
    ''' values; it is never added to a field. setDivision gives it its division.
    ''' </summary>
    Private ivWorkingOpening As New FieldOpening
    Private ivCurrField As Field
    ''' <summary>
    ''' Working copies of every tournament field, in the same order, with the ToBeDetermined copy
    ''' appended last. All edits go to these copies, and persistFieldCache copies them back by index
    ''' when Next is pressed.
    ''' </summary>
    Private ivFieldCache As New FieldCollection
    ''' <summary>
    ''' Stays False until Load has built the cache and selected a field, so displayInfo and the
    ''' picker handlers do nothing while the form is still being set up.
    ''' </summary>
    Private ivLoaded As Boolean
    ''' <summary>
    ''' Set by any add or remove. On Next it makes persistFieldCache reset this division's rounds
    ''' and marks the division dirty.
    ''' </summary>
    Private ivDirty As Boolean
    Private ivDivision As Division
    Private ivAllGames As RoundGamesCollection
    Private ivFormResult As FormResult

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        AddHandler BackButton.Click, AddressOf BackButton_Click
    End Sub

    ''' <summary>
    ''' The caller must pass its FormResult before the form loads, because NextButton writes into
    ''' it. The result starts as NONE, so any close other than Next leaves NONE.
    ''' </summary>
    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the cache back to the tournament before closing, so the caller sees the edits once
    ''' ACCEPTED is set.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
		AppController.mousePointerToHourGlass()
		persistFieldCache()
		If ivDirty Then
			ivDivision.setDirty(True)
		End If
		ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
		Me.Close()
    End Sub

    ''' <summary>
    ''' Must be called before the form loads, since Load reads the division's name and games and the
    ''' preview opening needs a division.
    ''' </summary>
    Public Sub setDivision(ByVal pDivision As Division)
        ivDivision = pDivision
        ivWorkingOpening.setDivision(pDivision)
    End Sub

	''' <summary>
	''' Copies each cached field back by position. After the loop, i is one past the last field,
	''' which is the ToBeDetermined copy. For example, with 3 fields i runs 0 to 2 and leaves as 3,
	''' and item(3) is the copy appended last by createLocalCache.
	''' </summary>
	Private Sub persistFieldCache()
		Dim i As Int16
        Dim currField As Field
		Dim currOpening As FieldOpening

        For i = 0 To ivTournament.getFieldCollection().Count - 1
            currField = ivTournament.getFieldCollection.item(i)
            ' When edits were made, this division's openings in the cached copy get Round -1 before
            ' it is copied over the field.
            If ivDirty Then
                For Each currOpening In ivFieldCache.item(i).getFieldOpenings
                    If currOpening.getDivision.isEqual(ivDivision) Then
                        currOpening.Round = -1
                    End If
                Next
            End If
            currField.deepCopy(ivFieldCache.item(i))
        Next i

        ivTournament.getFieldCollection.ToBeDetermined.deepCopy(ivFieldCache.item(i))

    End Sub

    ''' <summary>
    ''' Required is the game count summed over rounds 1 to the highest round. For example, rounds of
    ''' 4, 4 and 2 games give 10. If the highest round is 0, the loop is skipped and Required shows
    ''' 0. The cache and list box must exist before ivLoaded is set and displayInfo runs.
    ''' </summary>
    Private Sub TimeslotForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Int16
        Dim sum As Int16 = 0
        Dim maxRound As Int16
        ivDirty = False
        ivLoaded = False
        HintLabel.Text = "Create Time Slots For " & ivDivision.Name()

        ivAllGames = ivDivision.GameGetter.getAssignableRoundGames
        maxRound = ivAllGames.getHighestRound()
        For i = 1 To maxRound
            sum = sum + ivAllGames.getAllGames(i).Count
        Next
        ReqLabel.Text = CStr(sum)

        formatGrid()
        createLocalCache()
        initializeListBoxes()
        ivLoaded = True
        displayInfo()
		AppController.mousePointerToNormal()
    End Sub

    ''' <summary>
    ''' The live collection's ToBeDetermined slots are reset and its openings trimmed for this
    ''' division first. The clones therefore start from that reduced state. The ToBeDetermined clone
    ''' is added last because persistFieldCache finds it at that position.
    ''' </summary>
    Private Sub createLocalCache()
        Dim currField As Field
        Dim newField As Field

		ivTournament.getFieldCollection.resetToBeDeterminedTimeSlots(ivDivision)
        ivTournament.getFieldCollection().trimFieldOpenings(ivDivision)

        For Each currField In ivTournament.getFieldCollection
            'clone the field
            newField = New Field
            newField.deepCopy(currField)
            ivFieldCache.addExisting(newField)
        Next

        newField = New Field
		newField.deepCopy(ivTournament.getFieldCollection.ToBeDetermined)
        ivFieldCache.addExisting(newField)

    End Sub

    ''' <summary>
    ''' Binding to the cache means every edit is made to a copy. Index 0 always exists because the
    ''' ToBeDetermined copy is always added. A selection event raised here does nothing yet, because
    ''' ivLoaded is still False.
    ''' </summary>
    Private Sub initializeListBoxes()
        FieldListBox.DataSource = ivFieldCache
        FieldListBox.DisplayMember = "Name"

        FieldListBox.SelectedIndex = 0
        ivCurrField = FieldListBox.SelectedItem

    End Sub

    ''' <summary>
    ''' Row 0 is the header row. Because of it, grid row r shows opening r-1.
    ''' </summary>
    Private Sub formatGrid()

        FieldOpenGrid.Row = 0
        FieldOpenGrid.Col = 0
        FieldOpenGrid.Text = "Date"
        FieldOpenGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterTop

        FieldOpenGrid.Col = 1
        FieldOpenGrid.Text = "Open"
        FieldOpenGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterTop

        FieldOpenGrid.Col = 2
        FieldOpenGrid.Text = "Close"
        FieldOpenGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterTop

        FieldOpenGrid.Col = 3
        FieldOpenGrid.Text = "Slots"
        FieldOpenGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterTop

        FieldOpenGrid.Col = 4
        FieldOpenGrid.Text = "Division"
        FieldOpenGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterTop

        FieldOpenGrid.ColWidth(0) = 1000  'make date column wider
        FieldOpenGrid.ColWidth(1) = 1000
        FieldOpenGrid.ColWidth(2) = 1000
        FieldOpenGrid.ColWidth(3) = 500
        FieldOpenGrid.ColWidth(4) = 900
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the selected field, sorted by date so that grid rows line up with the
    ''' opening indexes that RemoveButton uses. Openings of other divisions are shown gray. The
    ''' total counts only this division's slots, across every cached field including ToBeDetermined.
    ''' </summary>
    Private Sub displayInfo()
        Dim currField As Field
        Dim currOpening As FieldOpening
        Dim color As System.Drawing.Color
        Dim totalSlots As Int16 = 0
        If ivLoaded Then
            ' Setting Rows to 1 drops all data rows and keeps only the header.
            FieldOpenGrid.Rows = 1

            ivCurrField.getFieldOpenings.sortByDate()

            For Each currOpening In ivCurrField.getFieldOpenings
                If currOpening.getDivision.isEqual(ivDivision) Then
                    color = Drawing.Color.White
                Else
                    color = Drawing.Color.LightGray
                End If
                ' FlexGrid cell properties apply to the current Row and Col, so each new row is
                ' selected before its cells are written.
                FieldOpenGrid.Rows = FieldOpenGrid.Rows + 1   ' add row to grid
                FieldOpenGrid.Row = FieldOpenGrid.Rows - 1
                FieldOpenGrid.Col = 0
                FieldOpenGrid.CellBackColor = color
                FieldOpenGrid.Text = Format(currOpening.SlotDate, "Short Date")
                FieldOpenGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightTop

                FieldOpenGrid.Col = 1
                FieldOpenGrid.CellBackColor = color
                FieldOpenGrid.Text = Format(currOpening.OpenTime, "Medium Time")

                FieldOpenGrid.Col = 2
                FieldOpenGrid.CellBackColor = color
                FieldOpenGrid.Text = Format(currOpening.CloseTime, "Medium Time")

                FieldOpenGrid.Col = 3
                FieldOpenGrid.CellBackColor = color
                FieldOpenGrid.Text = CStr(currOpening.getNumberOfTimeSlots)
                FieldOpenGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterTop

                FieldOpenGrid.Col = 4
                FieldOpenGrid.CellBackColor = color
                FieldOpenGrid.Text = currOpening.getDivision.Name()

            Next

            For Each currField In ivFieldCache
                For Each currOpening In currField.getFieldOpenings
                    If currOpening.getDivision.isEqual(ivDivision) Then
                        totalSlots = totalSlots + currOpening.getNumberOfTimeSlots
                    End If
                Next
            Next

            TotalLabel.Text = CStr(totalSlots)
        End If
    End Sub


    Private Sub FieldListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FieldListBox.SelectedIndexChanged
        If Not FieldListBox.SelectedItem Is Nothing Then
            ivCurrField = FieldListBox.SelectedItem
            displayInfo()
        End If
    End Sub

    ''' <summary>
    ''' TimeValue keeps only the time of day, so open and close are compared within one day, and the
    ''' calendar supplies the date.
    ''' </summary>
    Private Sub updateTimeSlotLabel()
        ivWorkingOpening.CloseTime() = TimeValue(AxDTPicker2.Value())
        ivWorkingOpening.OpenTime() = TimeValue(AxDTPicker1.Value())
        ivWorkingOpening.SlotDate = MonthCalendar1.SelectionStart()
        SlotCountLabel.Text = "Time Slots: " & CStr(ivWorkingOpening.getNumberOfTimeSlots)
    End Sub

    ''' <summary>
    ''' Builds a new opening from the controls, with round -1 and an undefined round type. It is
    ''' added to the selected cached field only if it passes validation against all cached fields
    ''' for this division.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim currOpening As New FieldOpening

        currOpening.CloseTime() = TimeValue(AxDTPicker2.Value())
        currOpening.OpenTime() = TimeValue(AxDTPicker1.Value())
        currOpening.SlotDate = MonthCalendar1.SelectionStart()
        currOpening.Field() = ivCurrField
        currOpening.Round() = -1
        currOpening.setDivision(ivDivision)
        currOpening.setRoundType(ROUND_TYPE.UNDEFINED)

        If validateOpening(currOpening, ivFieldCache, ivDivision) Then
            ivCurrField.addOpening(currOpening)
            ivDirty = True
            displayInfo()
        End If
    End Sub

    ''' <summary>
    ''' FlexGrid gives Row and RowSel in either order when a range is dragged upward, so they are
    ''' sorted into a start and an end. Row 0 is the header and is never removed.
    ''' </summary>
    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        Dim i As Integer
        Dim l_start As Integer, l_end As Integer
        If FieldOpenGrid.Row >= 1 Then
            If FieldOpenGrid.Row > FieldOpenGrid.RowSel Then
                l_start = FieldOpenGrid.RowSel
                l_end = FieldOpenGrid.Row
            Else
                l_end = FieldOpenGrid.RowSel
                l_start = FieldOpenGrid.Row
            End If

            ' Removing from the end backwards keeps lower indexes valid. For example, selecting
            ' grid rows 2 to 4 removes openings 3, 2 and 1 in that order. Rows of other divisions
            ' are skipped, but ivDirty is still set.
            For i = l_end To l_start Step -1
                ivDirty = True
                If ivCurrField.getFieldOpenings.Item(i - 1).getDivision.isEqual(ivDivision) Then
                    ivCurrField.getFieldOpenings.RemoveAt(i - 1)
                End If
            Next i
            displayInfo()
        End If
    End Sub

    ''' <summary>
    ''' Before load, this does nothing.
    ''' </summary>
    Private Sub AxDTPicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxDTPicker1.ValueChanged
        If ivLoaded Then
            updateTimeSlotLabel()
        End If
    End Sub

    ''' <summary>
    ''' Same guard as the From picker: the preview refreshes only after load.
    ''' </summary>
    Private Sub AxDTPicker2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxDTPicker2.ValueChanged
        If ivLoaded Then
            updateTimeSlotLabel()
        End If

    End Sub
End Class

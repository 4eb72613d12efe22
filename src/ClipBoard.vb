''' <summary>
''' Lists the unassigned time slots for one division and round. init sets things up once; reset is
''' called again whenever the round or division changes. A game dragged back from the schedule is
''' only stored in ivItemInCue during the drop. The game is unscheduled later, when processInCue
''' runs after the drag-and-drop call that started the drag returns.
''' </summary>
Public Class ClipBoard

    ''' <summary>
    ''' Used to unschedule games dropped back onto this list, and to run the schedule's own queued
    ''' drop after a drag that starts here.
    ''' </summary>
    Private ivSchInt As ScheduleInterface
    Private ivDivision As Division
    Private ivRound As Short
    ''' <summary>
    ''' Supplies the available slots for fillGrid; it is rebuilt only when the division ID changes,
    ''' so a round change keeps the same locator.
    ''' </summary>
    Private ivTimeSlotLocator As TimeSlotLocator
    ''' <summary>
    ''' Holds a dropped schedule item until processInCue acts on it and clears it; it is Nothing
    ''' when no drop is waiting.
    ''' </summary>
    Private ivItemInCue As DragDropListItem
    Private ivHieght As Int32 = 0
    Private ivWidth As Int32 = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    '-----------------------------------------------------
    ' init - sets up the window
    '-----------------------------------------------------
    Public Sub init(ByVal pSchInt As ScheduleInterface, _
                    ByVal pDivision As Division, _
                    ByVal pRound As Int16)
        ' The schedule interface is stored first because processInCue and drag handling call it;
        ' reset must run before fillGrid, since fillGrid needs the locator that reset creates.
        ivSchInt = pSchInt
        reset(pDivision, pRound)
        fillGrid()
    End Sub

    '-----------------------------------------------------
    ' reset - change the window for a new round
    '-----------------------------------------------------
    Public Sub reset(ByVal pDivision As Division, ByVal pRound As Int16)

        ' On the first call ivDivision is Nothing, so the locator is always built; comparing by ID
        ' means a different Division object with the same ID keeps the existing locator.
        If ivDivision Is Nothing OrElse ivDivision.getID <> pDivision.getID Then
            'Division has changed, so reset the time slot locator
            DivNameLabel.Text = pDivision.Name
            ivDivision = pDivision
            ivTimeSlotLocator = New TimeSlotLocator(pDivision)
        End If

        'Refresh other options
        RoundNameLabel.Text = "Round " & pRound
        ' fillGrid and the new-slot dialogs read ivRound, so it must be set before the grid is
        ' refilled.
        ivRound = pRound
        fillGrid()
    End Sub

    '-----------------------------------------------------------
    '  fillGrid - fill the Clip Board with all remaining time slots
    '-----------------------------------------------------------
    Private Sub fillGrid()
        Dim lvItem As DragDropListItem
        Dim availSlots As Collection
        Dim aTimeSlot As TimeSlot

        ' The list is rebuilt from scratch on every refresh; with Sorting set to Ascending in the
        ' designer, the rows are shown sorted rather than in the order the groups below add them.
        ClipBoardList.Items.Clear()

        'Start with the undefined location
        availSlots = ivTimeSlotLocator.getAvailableSlots(ivRound, ROUND_TYPE.UNDEFINED)
        ' Each row shows the field name, with the slot's time as a sub-item in the general short
        ' date and time format; it is tagged as coming from the clipboard and carries its TimeSlot
        ' so drop targets can use it.
        For Each aTimeSlot In availSlots
            lvItem = New DragDropListItem(aTimeSlot.getField().Name)
            lvItem.source = DragDropListItem.ITEM_SOURCE.CLIPBOARD
            lvItem.setTimeSlot(aTimeSlot)
            lvItem.SubItems.Add(Format(aTimeSlot.getTime, "g"))
            ClipBoardList.Items.Add(lvItem)
        Next

        'Next, any omni bracket locations
        availSlots = ivTimeSlotLocator.getAvailableSlots(ivRound, ROUND_TYPE.OMNILEVEL_BRACKET)
        For Each aTimeSlot In availSlots
            lvItem = New DragDropListItem(aTimeSlot.getField().Name)
            lvItem.source = DragDropListItem.ITEM_SOURCE.CLIPBOARD
            lvItem.setTimeSlot(aTimeSlot)
            lvItem.SubItems.Add(Format(aTimeSlot.getTime, "g"))
            ClipBoardList.Items.Add(lvItem)
        Next

        'Now fill in the undefined auto pool slots
        availSlots = ivTimeSlotLocator.getAvailableSlots(ivRound, ROUND_TYPE.POOL)
        For Each aTimeSlot In availSlots
            lvItem = New DragDropListItem(aTimeSlot.getField().Name)
            lvItem.source = DragDropListItem.ITEM_SOURCE.CLIPBOARD
            lvItem.setTimeSlot(aTimeSlot)
            lvItem.SubItems.Add(Format(aTimeSlot.getTime, "g"))
            ClipBoardList.Items.Add(lvItem)
        Next

        'Finally, any other locations
        availSlots = ivTimeSlotLocator.getAvailableSlots(-1, ROUND_TYPE.UNDEFINED)
        ' Round -1 with UNDEFINED fetches slots that belong to no round; this is the same -1 that
        ' the new-slot menu uses for divisions without advanced timing.
        For Each aTimeSlot In availSlots
            lvItem = New DragDropListItem(aTimeSlot.getField().Name)
            lvItem.source = DragDropListItem.ITEM_SOURCE.CLIPBOARD
            lvItem.setTimeSlot(aTimeSlot)
            lvItem.SubItems.Add(Format(aTimeSlot.getTime, "g"))
            ClipBoardList.Items.Add(lvItem)
        Next
    End Sub

    Private Sub ClipBoardList_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ClipBoardList.DragEnter
        'Any entry could arrive here, so just set the desired effect and accept all.
        'Further checks will occur on drag and drop, and give appropriate feedback
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' A drop only queues the item; if the data holds no DragDropListItem, GetData gives Nothing
    ''' and the drop is ignored.
    ''' </summary>
    Private Sub ClipBoardList_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ClipBoardList.DragDrop
        'This form only supports mouse moves between items in the Schedule Interface
        Dim lvObject As DragDropListItem
        lvObject = e.Data.GetData(GetType(DragDropListItem))
        If Not lvObject Is Nothing Then
            'Data is being dragged from somewhere
            If lvObject.source = DragDropListItem.ITEM_SOURCE.SCHEDULE_INTERFACE Then
                'Data is coming from schedule interface and is being dropped back
                ivItemInCue = lvObject
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets other windows rebuild the list after they change slots.
    ''' </summary>
    Public Sub refreshGrid()
        fillGrid()
    End Sub

    ''' <summary>
    ''' Called by whichever window started the drag, after its DoDragDrop returns, so the unschedule
    ''' happens only once the drag operation has fully ended.
    ''' </summary>
    Public Sub processInCue()
        If Not ivItemInCue Is Nothing Then
            If ivItemInCue.source = DragDropListItem.ITEM_SOURCE.SCHEDULE_INTERFACE Then
                'Note: do not confirm, as the Schedule Interface drop has verified this action
                ivSchInt.unscheduleGame(ivItemInCue.getGame)
                ' Flags the tournament as changed after a game leaves the schedule.
                [Global].ivTournament.setDirty(True)
                fillGrid()
            End If
            ' Cleared even when the source is not the schedule, so an old drop is never replayed
            ' on a later drag.
            ivItemInCue = Nothing
        End If
    End Sub

    Private Sub ClipBoardList_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ClipBoardList.ItemDrag
        Dim lvObject As DragDropListItem
        ' MultiSelect is False in the designer, so there is at most one selected item to drag.
        lvObject = ClipBoardList.SelectedItems.Item(0)
        ' DoDragDrop does not return until the drop is finished, so both processInCue calls below
        ' run after the target's DragDrop handler has queued its item.
        ClipBoardList.DoDragDrop(lvObject, DragDropEffects.Copy)
        'After drag and drop, ensure that any "event in que" is processed
        ivSchInt.processInCue()
        processInCue()
    End Sub

    Private Sub ClipBoard_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' Menu positions 0 and 3 are Define TBD Location and Remove Time Slot in the designer order;
    ''' position 2, Create New Time Slot, is never disabled. If the menu order changes, these
    ''' indexes must change too.
    ''' </summary>
    Private Sub ClipBoardList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClipBoardList.MouseUp
        Dim lvItem As DragDropListItem
        Dim pPoint As Point

        If e.Button = MouseButtons.Right Then
            'Set enabled status of popup menu for selected item
            If ClipBoardList.SelectedItems.Count >= 1 Then
                lvItem = ClipBoardList.SelectedItems.Item(0)
                ContextMenu1.MenuItems(3).Enabled = True 'Removal for Time slot
                'Enable the SetLocation only on undefined locations
                If lvItem.getTimeSlot.getField().isUndefinedLocation Then
                    'Can edit the location
                    ContextMenu1.MenuItems(0).Enabled = True
                Else
                    'Already defined, can't change
                    ContextMenu1.MenuItems(0).Enabled = False
                End If
            Else
                ContextMenu1.MenuItems(0).Enabled = False
                ContextMenu1.MenuItems(3).Enabled = False
            End If

            ' The menu is shown relative to the list control at the computed point.
            pPoint = Me.PointToClient(New Point(Me.Location.X + e.X, Me.Location.Y + e.Y))
            ContextMenu1.Show(ClipBoardList, pPoint)
        End If
    End Sub

    '-----------------------------------------------------------------
    '  After processing, re-display any grid component
    '-----------------------------------------------------------------
    Private Sub SetLocation_MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetLocation_MenuItem.Click
        Dim lvItem As DragDropListItem
        If ClipBoardList.SelectedItems.Count >= 1 Then
            lvItem = ClipBoardList.SelectedItems.Item(0)
            Dim _SetLocation As New SetLocation
            _SetLocation.setTimeSlot(lvItem.getTimeSlot, ivDivision)
            ' The dialog is modal, so the refill after it sees any location it set; the list is
            ' refilled even if the dialog was cancelled.
            _SetLocation.ShowDialog(Me)
            fillGrid()
        End If
    End Sub

    Private Sub NewTimeSlot_MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewTimeSlot_MenuItem.Click
        ' Advanced-time divisions add the slot to the current round; other divisions use round -1,
        ' which fillGrid reads back through its UNDEFINED query.
        Dim _NewTimeSlot As New NewTimeSlot
        'Branch based on division type.  Add time slot to round (if advanced) or to pool (if basic)
        If ivDivision.getTimeAssignmentType = Division.BracketTimeType.ADVANCED_TIME Then
            'Apply time slot to the current round
            _NewTimeSlot.setDivision(ivRound, ivDivision)
            _NewTimeSlot.ShowDialog(Me)
        Else
            'Apply time slot to the "unknown" (or pool) round
            _NewTimeSlot.setDivision(-1, ivDivision)
            _NewTimeSlot.ShowDialog(Me)
        End If
        fillGrid()
    End Sub

    ''' <summary>
    ''' Removal happens only after the user answers Yes, and the list is refilled only in that case.
    ''' </summary>
    Private Sub RemoveSlot_MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveSlot_MenuItem.Click
        Dim lvItem As DragDropListItem
        If ClipBoardList.SelectedItems.Count >= 1 Then
            If MsgBox("This action will permanently delete the selected time slot. Do you wish to continue?", MsgBoxStyle.YesNo, "Remove Time Slot") = MsgBoxResult.Yes Then
                'Verify that user wishes to delete the time slot
                lvItem = ClipBoardList.SelectedItems.Item(0)
                UtilityFunctions.removeTimeSlot(lvItem.getTimeSlot)
                [Global].ivTournament.setDirty(True)
                fillGrid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the context menu, this button always adds to the current round, whatever the
    ''' division's time assignment type.
    ''' </summary>
    Private Sub NewTimeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewTimeButton.Click
        Dim _NewTimeSlot As New NewTimeSlot
        'Apply time slot to the current round
        _NewTimeSlot.setDivision(ivRound, ivDivision)
        _NewTimeSlot.ShowDialog(Me)
        fillGrid()
    End Sub

    Private Sub ClipBoardList_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ClipBoardList.ColumnClick
        ' Each click installs a new comparer for the clicked column (0 for location, 1 for date
        ' and time), which re-sorts the list; the comparer stays in place, so rows added by later
        ' refills are sorted the same way.
        ClipBoardList.ListViewItemSorter = New ListViewItemComparer(e.Column)
    End Sub
End Class

''' <summary>
''' Form that lists the games of one division and round and moves time slots between those games and
''' the clipboard form. setClipBoard must be called before the form loads, because loading calls
''' ivClipBoard.init and every selection change calls ivClipBoard.reset.
''' </summary>
Public Class ScheduleInterface
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the Division objects in the same order as DivisionList's items. The combo box index
    ''' starts at 0 and a VB Collection starts at 1, so combo index i maps to item i + 1.
    ''' </summary>
    Private ivDivRef As Collection
    Private ivCurrDiv As Division
    ''' <summary>
    ''' One-based round number, always taken from RoundList.SelectedIndex + 1.
    ''' </summary>
    Private ivCurrRound As Short
    Private ivCurrGames As RoundGamesCollection

    'Locals for drag and drop
    Private ivItemInCue As DragDropListItem
    ''' <summary>
    ''' A drop only records the dragged item and the row it landed on here. processInCue commits the
    ''' move after DoDragDrop returns, then clears both fields.
    ''' </summary>
    Private ivTargetItem As DragDropListItem

    'Local variables for bounds of Parent Form 
    'Used to capture another forms bounds in design mode
    Private ivHieght As Integer = 0
    Private ivWidth As Integer = 0

    'A reference to the clipboard form
    Private ivClipBoard As ClipBoard

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Needs the clipboard to be set first. The clipboard's top is aligned with this form and it
    ''' sits 15 pixels to its right; for example, with Width 570 the clipboard's Left is 20 + 570 +
    ''' 15 = 605.
    ''' </summary>
    Public Sub initializeLocations()
        Me.Left = 20
        Me.Top = 100
        ivClipBoard.Top = Me.Top
        ivClipBoard.Left = Me.Left + Me.Width + 15

        Me.TopMost = False
        ivClipBoard.TopMost = False
    End Sub

    Private Sub ScheduleInterface_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        fillDivListBox()

    End Sub

    Public Sub setClipBoard(ByVal pClipBoard As ClipBoard)
        ivClipBoard = pClipBoard
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to 0 raises DivisionList_SelectedIndexChanged right away. So
    ''' ivCurrDiv, ivCurrGames and ivCurrRound are already set when ivClipBoard.init receives them.
    ''' This needs at least one division, because selecting index 0 in an empty list throws.
    ''' </summary>
    Private Sub fillDivListBox()
        ivDivRef = New Collection

        Dim inDivision As Division

        For Each inDivision In ivTournament.getDivisions
            Me.DivisionList.Items.Add(inDivision.Name)
            ivDivRef.Add(inDivision)
        Next

        Me.DivisionList.SelectedIndex = 0

        Me.ivClipBoard.init(Me, ivCurrDiv, ivCurrRound)


    End Sub

    ''' <summary>
    ''' Adds the entries "Round 1" to "Round N", where N is ivCurrGames.getHighestRound. Selecting
    ''' the first entry raises RoundList_SelectedIndexChanged, which sets ivCurrRound to 1 and fills
    ''' the grid. If N is 0 there is no entry to select.
    ''' </summary>
    Private Sub fillRoundListBox()

        Me.RoundList.Items.Clear()

        Dim inRound As Short

        For inRound = 1 To ivCurrGames.getHighestRound
            Me.RoundList.Items.Add("Round " & inRound)
        Next

        If Me.RoundList.Items.Count > 0 Then
            Me.RoundList.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' ivCurrGames must be loaded before fillRoundListBox, because the round count comes from it.
    ''' fillRoundListBox already refills the grid through the round handler, so the grid is drawn
    ''' again here for the same round.
    ''' </summary>
    Private Sub DivisionList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DivisionList.SelectedIndexChanged

        ivCurrDiv = ivDivRef(Me.DivisionList.SelectedIndex + 1)

        'Ensure that the division's bracket is displayed
        If ivCurrDiv.hasBracket Then
            BracketImageFactory.setMustDisplayNodes(ivCurrDiv.getBracket)
        End If

        ivCurrGames = ivCurrDiv.GameGetter.getAssignableRoundGames()

        fillRoundListBox()
        fillGrid()

        Me.ivClipBoard.reset(ivCurrDiv, ivCurrRound)

    End Sub

    ''' <summary>
    ''' Rebuilds every row for ivCurrRound in this order: pool games, then consolation bracket
    ''' games, then winners bracket games. The subitems follow the column order: game number,
    ''' bracket, home, away, location, time. The header of column 1 ends up naming the last group
    ''' that had games. A round with both pool and bracket games shows "Bracket".
    ''' </summary>
    Private Sub fillGrid()
        Dim inGame As Game

        Dim inItem As DragDropListItem

        Me.GameListView.Items.Clear()


        'fill the pool games
        For Each inGame In ivCurrGames.getRoundGames(ivCurrRound, ROUND_TYPE.POOL)
            Me.GameListView.Columns(1).Text = "Pool"

            inItem = New DragDropListItem("" & inGame.getID)
            inItem.source = DragDropListItem.ITEM_SOURCE.SCHEDULE_INTERFACE

            inItem.SubItems.Add(getGameTypeString(ivCurrDiv, inGame))
            inItem.SubItems.Add(getHomeTeamString(ivCurrDiv, inGame))
            inItem.SubItems.Add(getAwayTeamString(ivCurrDiv, inGame))

            If inGame.isScheduled Then
                inItem.SubItems.Add(inGame.getTimeSlot.getField.Name)
                ' "g" is the general format: short date with short time.
                inItem.SubItems.Add(Format(inGame.getTimeSlot.getTime, "g"))
            Else
                ' An unscheduled true BYE shows dashes and, as GameListView_DragDrop checks, never
                ' accepts a drop. Other unscheduled games show blank cells.
                If isTrueBYEGame(ivCurrDiv, inGame) Then
                    inItem.SubItems.Add("-----------------")
                    inItem.SubItems.Add("-----------------")
                Else
                    inItem.SubItems.Add("")
                    inItem.SubItems.Add("")
                End If
            End If

            inItem.setGame(inGame)
            ' The item keeps its own reference to the slot, possibly Nothing. The slot stays
            ' reachable after processInCue clears it from the game, and can be restored if
            ' placement is refused.
            inItem.setTimeSlot(inGame.getTimeSlot)

            Me.GameListView.Items.Add(inItem)
        Next

        'fill the consolation bracket games
        For Each inGame In ivCurrGames.getRoundGames(ivCurrRound, ROUND_TYPE.CONSOLATION_BRACKET)
            Me.GameListView.Columns(1).Text = "Bracket"

            inItem = New DragDropListItem("" & inGame.getID)
            inItem.source = DragDropListItem.ITEM_SOURCE.SCHEDULE_INTERFACE

            inItem.SubItems.Add(getGameTypeString(ivCurrDiv, inGame))
            ' Unlike pool games, bracket games use the ForDisplay variants for the team names.
            inItem.SubItems.Add(getHomeTeamStringForDisplay(ivCurrDiv, inGame))
            inItem.SubItems.Add(getAwayTeamStringForDisplay(ivCurrDiv, inGame))

            If inGame.isScheduled Then
                inItem.SubItems.Add(inGame.getTimeSlot.getField.Name)
                inItem.SubItems.Add(Format(inGame.getTimeSlot.getTime, "g"))
            Else
                If isTrueBYEGame(ivCurrDiv, inGame) Then
                    inItem.SubItems.Add("-----------------")
                    inItem.SubItems.Add("-----------------")
                Else
                    inItem.SubItems.Add("")
                    inItem.SubItems.Add("")
                End If
            End If

            inItem.setGame(inGame)
            inItem.setTimeSlot(inGame.getTimeSlot)

            Me.GameListView.Items.Add(inItem)
        Next

        'fill the winners bracket games
        For Each inGame In ivCurrGames.getRoundGames(ivCurrRound, ROUND_TYPE.WINNERS_BRACKET)
            Me.GameListView.Columns(1).Text = "Bracket"

            inItem = New DragDropListItem("" & inGame.getID)
            inItem.source = DragDropListItem.ITEM_SOURCE.SCHEDULE_INTERFACE

            inItem.SubItems.Add(getGameTypeString(ivCurrDiv, inGame))
            inItem.SubItems.Add(getHomeTeamStringForDisplay(ivCurrDiv, inGame))
            inItem.SubItems.Add(getAwayTeamStringForDisplay(ivCurrDiv, inGame))

            If inGame.isScheduled Then
                inItem.SubItems.Add(inGame.getTimeSlot.getField.Name)
                inItem.SubItems.Add(Format(inGame.getTimeSlot.getTime, "g"))
            Else
                If isTrueBYEGame(ivCurrDiv, inGame) Then
                    inItem.SubItems.Add("-----------------")
                    inItem.SubItems.Add("-----------------")
                Else
                    inItem.SubItems.Add("")
                    inItem.SubItems.Add("")
                End If
            End If

            inItem.setGame(inGame)
            inItem.setTimeSlot(inGame.getTimeSlot)

            Me.GameListView.Items.Add(inItem)
        Next

    End Sub

    ''' <summary>
    ''' Changing the round rebuilds the grid and resets the clipboard to the same division and
    ''' round.
    ''' </summary>
    Private Sub RoundList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoundList.SelectedIndexChanged
        ivCurrRound = Me.RoundList.SelectedIndex + 1
        fillGrid()
        Me.ivClipBoard.reset(ivCurrDiv, ivCurrRound)
    End Sub

    'Un schedules a game - Used by ClipBoard
    Public Sub unscheduleGame(ByVal pGame As Game)

        'Ensure that the field is disassociated with the game
        Dim inSlot As TimeSlot = pGame.getTimeSlot()

        'NOTICE: This is an important difference from the Auto Unschedule 
        'Never reset the round when under ADVANCED_TIME. That would
        'be Bad.
        pGame.setTimeSlot(Nothing)

        If ivCurrDiv.getTimeAssignmentType <> Division.BracketTimeType.ADVANCED_TIME Then
            ' The game may have had no slot, so the slot is reset only when one existed.
            If Not inSlot Is Nothing Then
                inSlot.setRound(-1)
                inSlot.setRoundType(ROUND_TYPE.UNDEFINED)
            End If
        End If

        'Update the view
        fillGrid()

    End Sub

    ''' <summary>
    ''' MultiSelect is off, so SelectedItems(0) is the dragged row. DoDragDrop blocks until the drop
    ''' ends, and the drop handlers only queue the move. The two processInCue calls then commit
    ''' whichever side queued it; a side with nothing queued does nothing.
    ''' </summary>
    Private Sub GameListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles GameListView.ItemDrag

        Dim inItem As DragDropListItem = GameListView.SelectedItems(0)

        If inItem.isDragable Then
            Me.GameListView.DoDragDrop(inItem, DragDropEffects.Move)
            'If item is at the bottom of the stack commit its transaction
            ivClipBoard.processInCue()
            processInCue()
        End If
    End Sub

    Private Sub GameListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GameListView.DragEnter

        ' Rows dragged within this list get Move and items from elsewhere get Copy. Data that is
        ' not a DragDropListItem leaves the effect unset, so the drop is refused.
        Dim inItem As DragDropListItem = e.Data.GetData(GetType(DragDropListItem))

        If Not inItem Is Nothing Then
            If inItem.source = DragDropListItem.ITEM_SOURCE.SCHEDULE_INTERFACE Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.Copy
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts the screen coordinates of the drop to list coordinates to find the row under the
    ''' cursor. Only an unscheduled game that is not a true BYE can receive a slot. Any other drop
    ''' clears both fields so that processInCue ignores it.
    ''' </summary>
    Private Sub GameListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GameListView.DragDrop

        Dim inItem As DragDropListItem = e.Data.GetData(GetType(DragDropListItem))

        If Not inItem Is Nothing Then

            Dim inPoints As System.Drawing.Point = GameListView.PointToClient(New Point(e.X, e.Y))

            ivTargetItem = GameListView.GetItemAt(inPoints.X, inPoints.Y)

            If Not ivTargetItem Is Nothing AndAlso (Not ivTargetItem.getGame.isScheduled() And Not isTrueBYEGame(ivCurrDiv, ivTargetItem.getGame())) Then

                ivItemInCue = inItem

            Else
                'If the target item is scheduled then cancel the operation
                ivTargetItem = Nothing
                ivItemInCue = Nothing
            End If

        End If

    End Sub

    ''' <summary>
    ''' For a move within this list, the source game gives up its slot first so the slot is free
    ''' when the constraints are checked. If placement is refused, the slot goes back to the source
    ''' game. For an item from the clipboard, the slot is only placed on the target game, and the
    ''' clipboard grid is refreshed on success. The queue is cleared either way, so a second call
    ''' does nothing.
    ''' </summary>
    Public Sub processInCue()

        If Not ivItemInCue Is Nothing Then

            If ivItemInCue.source = DragDropListItem.ITEM_SOURCE.SCHEDULE_INTERFACE Then
                ivItemInCue.getGame.setTimeSlot(Nothing)
                If Not placeTimeSlot(ivItemInCue.getTimeSlot, ivTargetItem.getGame) Then
                    ivItemInCue.getGame.setTimeSlot(ivItemInCue.getTimeSlot)
                Else
                    ivTournament.setDirty(True)
                    fillGrid()
                End If
            Else
                If placeTimeSlot(ivItemInCue.getTimeSlot, ivTargetItem.getGame) Then
                    ivClipBoard.refreshGrid()
                    ivTournament.setDirty(True)
                    fillGrid()
                End If
            End If

            ivItemInCue = Nothing
            ivTargetItem = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Returns True when the slot was assigned. This happens either because the division's
    ''' placement constraints pass, or because the user answers Yes to the listed warnings. In both
    ''' cases the slot's round becomes the selected round; for example, SelectedIndex 2 gives round
    ''' 3. The round type is not changed here.
    ''' </summary>
    Private Function placeTimeSlot(ByVal pTimeSlot As TimeSlot, ByVal pGame As Game) As Boolean

        ' Shows the hourglass only for the duration of the constraint check.
        AppController.mousePointerToHourGlass()
        Dim inMessage As String
        Dim inTxt As String

        Dim success As Boolean = False

        Dim inResult As PlacementResult = ivCurrDiv.getPlacementConstraints().withinConstraints(pGame, pTimeSlot, True)

        AppController.mousePointerToNormal()

        If Not inResult.success Then

            inMessage = "Assigning this time slot to this game is not within your specified constraints." & vbCr

            inMessage = inMessage + "Your specific warning(s) are:" & vbCr

            For Each inTxt In inResult.getMessages()
                inMessage = inMessage & " -" & inTxt & vbCr
            Next

            inMessage = inMessage & vbCr & "Would you like to ignore this warning?"
            If MsgBox(inMessage, MsgBoxStyle.YesNo, "Placement Warning") = MsgBoxResult.Yes Then
                success = True
                pTimeSlot.setRound(Me.RoundList.SelectedIndex + 1)
                pGame.setTimeSlot(pTimeSlot)

            End If

        Else
            success = True
            pTimeSlot.setRound(Me.RoundList.SelectedIndex + 1)
            pGame.setTimeSlot(pTimeSlot)

        End If

        Return success

    End Function

    ''' <summary>
    ''' Menu item 0 (Define TBD Location) is enabled only for a scheduled game whose field is an
    ''' undefined location. Item 1 is the separator. Item 2 (Move To Clipboard) follows isDragable.
    ''' </summary>
    Private Sub GameListView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GameListView.MouseUp

        If e.Button = MouseButtons.Right AndAlso Me.GameListView.SelectedItems.Count >= 1 Then

            Dim inItem As DragDropListItem = Me.GameListView.SelectedItems(0)

            ' AndAlso stops getTimeSlot from being read when the game is unscheduled.
            If inItem.getGame.isScheduled AndAlso _
                inItem.getTimeSlot.getField.isUndefinedLocation Then
                Me.ContextMenu1.MenuItems(0).Enabled = True
            Else
                Me.ContextMenu1.MenuItems(0).Enabled = False
            End If

            If inItem.isDragable() Then
                Me.ContextMenu1.MenuItems(2).Enabled = True
            Else
                Me.ContextMenu1.MenuItems(2).Enabled = False
            End If

            Dim inPoint As Point = New Point(e.X, e.Y)

            Me.ContextMenu1.Show(GameListView, inPoint)

        End If
    End Sub

    ''' <summary>
    ''' Opens the location dialog modally for the selected row's slot. The grid is refilled after
    ''' the dialog closes, so the new field name appears.
    ''' </summary>
    Private Sub SetLocation_MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetLocation_MenuItem.Click

        If Me.GameListView.SelectedItems.Count >= 1 Then

            Dim inItem As DragDropListItem = Me.GameListView.SelectedItems(0)

            Dim inSetLocation As New SetLocation

            inSetLocation.setTimeSlot(inItem.getTimeSlot, ivCurrDiv)

            inSetLocation.ShowDialog(Me)

            Me.fillGrid()

        End If

    End Sub

    ''' <summary>
    ''' Only the game's reference to its slot is cleared. Unlike unscheduleGame, the slot's round
    ''' and round type stay as they are, whatever the time assignment type. Both grids are then
    ''' refreshed.
    ''' </summary>
    Private Sub ToClipboard_MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToClipboard_MenuItem.Click

        If Me.GameListView.SelectedItems.Count >= 1 Then

            Dim inItem As DragDropListItem = Me.GameListView.SelectedItems(0)

            inItem.getGame.setTimeSlot(Nothing)
            ivTournament.setDirty(True)

            'Reflect the time slot moved to clipboard
            Me.fillGrid()

            'Update the clipboard grid
            ivClipBoard.refreshGrid()
        End If

    End Sub

    ''' <summary>
    ''' Assigning a new comparer sorts the rows at once by the clicked column.
    ''' </summary>
    Private Sub GameListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles GameListView.ColumnClick

        Me.GameListView.ListViewItemSorter = New ListViewItemComparer(e.Column)

    End Sub

End Class

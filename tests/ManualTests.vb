''' <summary>
''' Manual placement (My Tournament > Manual Placement: the schedule and clipboard windows) through
''' the windows' own handlers, and the Help menu. A drag is played as Mono delivers it: the drop is
''' raised on the target list with the dragged DragDropListItem in a DataObject, at the target row's
''' place on screen; then both windows commit their queue, as the drag's source does once DoDragDrop
''' returns.
''' </summary>
Public Class ManualTests
    Private Shared ReadOnly Wizard As Action(Of Form) = Builder.wizard("Open", "BracketRadioBt", 4, "AdvancedRB")

    ''' <summary>
    ''' From the program's start: tournament "Manual" (two play areas) with division "Open", a
    ''' 4-team single elimination with Round By Round time, placed: games 1 and 2 on area 1 at 8:00
    ''' and 9:00 of Day1, the final (game 3) on To Be Determined at 11:00; To Be Determined 12:00 is
    ''' left free for round 2. Opens Manual Placement. Given pPage, the division is made by that
    ''' page's answers instead.
    ''' </summary>
    Private Function schedule(Optional ByVal pPage As Action(Of Form) = Nothing) As ScheduleInterface
        Builder.newTournament("Manual")
        Builder.newDivision(If(pPage, New Action(Of Form)(AddressOf openPage)))
        [Global].AppController.switchToMode(APPLICATION_MODE.GAME_INTERFACE)
        Return [Global].AppController.getMom().MdiChildren.OfType(Of ScheduleInterface)().Single()
    End Function

    Private Shared Sub openPage(ByVal f As Form)
        If TypeOf f Is TimeslotForm Then
            Dim t As TimeslotForm = f
            t.FieldListBox.SelectedIndex = 0
            Builder.addOpening(t.MonthCalendar1, t.AxDTPicker1, t.AxDTPicker2, t.AddButton, Day1.AddHours(8), 2)
            t.RoundListBox.SelectedIndex = 1
            t.FieldListBox.SelectedIndex = t.FieldListBox.Items.Count - 1
            Builder.addOpening(t.MonthCalendar1, t.AxDTPicker1, t.AxDTPicker2, t.AddButton, Day1.AddHours(11), 2)
            ' Next asks about the spare slot (a new script: a step's own script does not tick while
            ' the step runs).
            Using New DialogScript(DialogScript.answer(DialogResult.Yes))
                t.NextButton.PerformClick()
            End Using
        Else
            Wizard(f)
        End If
    End Sub

    Private Function clipBoard() As ClipBoard
        Return [Global].AppController.getMom().MdiChildren.OfType(Of ClipBoard)().Single()
    End Function

    Private Function game(ByVal s As ScheduleInterface, ByVal pID As Integer) As DragDropListItem
        Return s.GameListView.Items.Cast(Of DragDropListItem)().Single(Function(i) i.Text = CStr(pID))
    End Function

    Private Function slot(ByVal pHour As Integer) As DragDropListItem
        Return clipBoard().ClipBoardList.Items.Cast(Of DragDropListItem)().Single(Function(i) i.getTimeSlot().getTime() = Day1.AddHours(pHour))
    End Function

    ''' <summary>The rows the two windows show: "game: location time", then the clipboard's slots in order.</summary>
    Private Function shown(ByVal s As ScheduleInterface) As String
        Dim lRows As New List(Of String)
        For Each lItem As ListViewItem In s.GameListView.Items
            lRows.Add(lItem.Text & ": " & lItem.SubItems(4).Text & " " & lItem.SubItems(5).Text)
        Next
        Dim lSlots As New List(Of String)
        For Each lItem As ListViewItem In clipBoard().ClipBoardList.Items
            lSlots.Add(lItem.Text & " " & lItem.SubItems(1).Text)
        Next
        lSlots.Sort()
        Return String.Join(", ", lRows.Concat(lSlots))
    End Function

    ''' <summary>How a slot on play area pField (its index; -1 for To Be Determined) at pHour shows.</summary>
    Private Shared Function at(ByVal pField As Integer, ByVal pHour As Integer) As String
        Dim lFields As FieldCollection = [Global].ivTournament.getFieldCollection()
        Return If(pField < 0, lFields.ToBeDetermined(), lFields.item(pField)).Name & " " & Format(Day1.AddHours(pHour), "g")
    End Function

    ''' <summary>Drops pItem on pTarget over the row pAt, then both windows commit.</summary>
    Private Sub drag(ByVal s As ScheduleInterface, ByVal pItem As DragDropListItem, ByVal pTarget As ListView, Optional ByVal pAt As ListViewItem = Nothing)
        Dim lPoint As Point = pTarget.PointToScreen(If(pAt Is Nothing, New Point(5, 30), New Point(pAt.Bounds.X + 5, pAt.Bounds.Y + pAt.Bounds.Height \ 2)))
        Dim lDrop As New DragEventArgs(New DataObject(pItem), 0, lPoint.X, lPoint.Y, DragDropEffects.All, DragDropEffects.Move)
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pTarget, {lDrop})
        clipBoard().processInCue()
        s.processInCue()
    End Sub

    Private Sub toClipboard(ByVal s As ScheduleInterface, ByVal pID As Integer)
        game(s, pID).Selected = True
        s.ToClipboard_MenuItem.PerformClick()
    End Sub

    ''' <summary>Clipboard > New Time Slot: a slot on play area 2 at pHour of Day1 for the shown round.</summary>
    Private Sub newSlot(ByVal pHour As Integer)
        Using New DialogScript(
            Sub(f)
                Dim n As NewTimeSlot = f
                n.MonthCalendar1.SetDate(Day1)
                n.AxDTPicker1.Value = Day1.AddHours(pHour)
                n.FieldList.SelectedIndex = 1
                n.CreateButton.PerformClick()
            End Sub)
            clipBoard().NewTimeButton.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub DragASlotOntoAnUnscheduledGameAsksBeforeBreakingARule()
        Dim s As ScheduleInterface = schedule()
        s.RoundList.SelectedIndex = 1
        toClipboard(s, 3)
        newSlot(10)
        ' 10:00 leaves the winners of the 9:00 game no hour of rest: No keeps the final unscheduled.
        Dim lScript As New DialogScript(DialogScript.answer(DialogResult.No))
        Using lScript
            drag(s, slot(10), s.GameListView, game(s, 3))
        End Using
        Assert.StartsWith("MessageBoxForm: Placement Warning", lScript.Shown.Single())
        Assert.False(game(s, 3).getGame().isScheduled())
        Using New DialogScript(DialogScript.answer(DialogResult.Yes))
            drag(s, slot(10), s.GameListView, game(s, 3))
        End Using
        Assert.Equal("3: " & at(1, 10) & ", " & at(-1, 11) & ", " & at(-1, 12), shown(s))
        Assert.True([Global].ivTournament.isDirty())
    End Sub

    <Fact>
    Public Sub DragAGameOntoAnotherMovesItsSlotOnlyToAnUnscheduledGame()
        Dim s As ScheduleInterface = schedule()
        drag(s, game(s, 2), s.GameListView, game(s, 1))
        Assert.Equal("1: " & at(0, 8) & ", 2: " & at(0, 9), shown(s))
        toClipboard(s, 1)
        drag(s, game(s, 2), s.GameListView, game(s, 1))
        Assert.Equal("1: " & at(0, 9) & ", 2:  , " & at(0, 8), shown(s))
    End Sub

    <Fact>
    Public Sub DragAGameBackToTheClipboardOrMoveItThere()
        Dim s As ScheduleInterface = schedule()
        drag(s, game(s, 1), clipBoard().ClipBoardList)
        toClipboard(s, 2)
        Assert.Equal("1:  , 2:  , " & at(0, 8) & ", " & at(0, 9), shown(s))
    End Sub

    ''' <summary>A pool game moved to the clipboard leaves its pool slot there, listed once.</summary>
    <Fact>
    Public Sub APoolGamesFreedSlotIsListedOnce()
        toClipboard(schedule(Builder.wizard("Pools", "PoolRadioBt", 6, "AdvancedRB")), 1)
        Assert.Single(clipBoard().ClipBoardList.Items)
    End Sub

    ''' <summary>
    ''' A division without timing, one game given a time by hand: after a settings change, Yes to
    ''' keeping the times leaves that game in its slot.
    ''' </summary>
    <Fact>
    Public Sub HandTimesStayWhenTheAnswerIsToKeepThem()
        Dim lPage As Action(Of Form) = Builder.wizard("Open", "BracketRadioBt", 4, "NoneRB")
        Dim s As ScheduleInterface = schedule(lPage)
        newSlot(14)
        Using New DialogScript(DialogScript.answer(DialogResult.Yes))
            drag(s, slot(14), s.GameListView, game(s, 1))
        End Using
        Dim lGame As Game = game(s, 1).getGame()
        Assert.True(lGame.isScheduled())
        [Global].AppController.switchToMode(APPLICATION_MODE.DIVISION_MANAGER)
        Builder.divisionManager().DivisionList.Items(0).Selected = True
        Using New DialogScript(Enumerable.Repeat(Of Action(Of Form))(
                Sub(f)
                    If f.GetType().Name = "MessageBoxForm" Then
                        f.DialogResult = DialogResult.Yes
                    ElseIf TypeOf f Is GameLength Then
                        CType(f, GameLength).GameLengthEdBox.Text = "02:00"
                        CType(f, GameLength).NextButton.PerformClick()
                    Else
                        lPage(f)
                    End If
                End Sub, 20).ToArray())
            Builder.divisionManager().EditButton.PerformClick()
        End Using
        Assert.True(lGame.isScheduled())
    End Sub

    <Fact>
    Public Sub CreateNewTimeSlotAddsItToTheClipboard()
        Dim s As ScheduleInterface = schedule()
        s.RoundList.SelectedIndex = 1
        newSlot(14)
        Assert.Equal("3: " & at(-1, 11) & ", " & at(1, 14) & ", " & at(-1, 12), shown(s))
    End Sub

    <Fact>
    Public Sub RemoveTimeSlotAsksAndMarksTheTournamentChanged()
        Dim s As ScheduleInterface = schedule()
        s.RoundList.SelectedIndex = 1
        [Global].ivTournament.setDirty(False)
        Dim lSlot As TimeSlot = slot(12).getTimeSlot()
        slot(12).Selected = True
        Using New DialogScript(DialogScript.answer(DialogResult.No), DialogScript.answer(DialogResult.Yes))
            clipBoard().RemoveSlot_MenuItem.PerformClick()
            Assert.Equal(1, clipBoard().ClipBoardList.Items.Count)
            clipBoard().RemoveSlot_MenuItem.PerformClick()
        End Using
        Assert.Equal("3: " & at(-1, 11), shown(s))
        Assert.False([Global].ivTournament.getFieldCollection().hasTimeSlotByID(lSlot))
        Assert.True([Global].ivTournament.isDirty())
    End Sub

    <Fact>
    Public Sub DefineTBDLocationPutsASlotOnAPlayArea()
        Dim s As ScheduleInterface = schedule()
        s.RoundList.SelectedIndex = 1
        slot(12).Selected = True
        Dim lPickField2 As Action(Of Form) = Sub(f)
                                                 CType(f, SetLocation).FieldList.SelectedIndex = 1
                                                 CType(f, SetLocation).OKButton.PerformClick()
                                             End Sub
        Using New DialogScript(lPickField2, lPickField2)
            clipBoard().SetLocation_MenuItem.PerformClick()
            game(s, 3).Selected = True
            s.SetLocation_MenuItem.PerformClick()
        End Using
        Assert.Equal("3: " & at(1, 11) & ", " & at(1, 12), shown(s))
    End Sub

    <Fact>
    Public Sub ManualMovesAreKeptAfterSaving()
        Dim s As ScheduleInterface = schedule()
        toClipboard(s, 1)
        drag(s, game(s, 2), s.GameListView, game(s, 1))
        drag(s, slot(8), s.GameListView, game(s, 2))
        s.RoundList.SelectedIndex = 1
        drag(s, game(s, 3), clipBoard().ClipBoardList)
        slot(12).Selected = True
        Using New DialogScript(Sub(f)
                                   CType(f, SetLocation).FieldList.SelectedIndex = 1
                                   CType(f, SetLocation).OKButton.PerformClick()
                               End Sub, DialogScript.answer(DialogResult.Yes))
            clipBoard().SetLocation_MenuItem.PerformClick()
            drag(s, slot(12), s.GameListView, game(s, 3))
            slot(11).Selected = True
            clipBoard().RemoveSlot_MenuItem.PerformClick()
        End Using
        newSlot(14)
        Dim lFile As String = tempFile("manual.trn")
        ' A trial copy saves, and says that the upload file beside it needs a key.
        Using New DialogScript(DialogScript.answer(DialogResult.No))
            Assert.True(TournamentFactory.save(lFile))
        End Using
        Dim lBefore As String = shown(s)
        s.RoundList.SelectedIndex = 0
        Dim lRound1 As String = shown(s)

        startProgram()
        Assert.True(TournamentFactory.load(lFile))
        s = [Global].AppController.getMom().MdiChildren.OfType(Of ScheduleInterface)().Single()
        Assert.Equal("1: " & at(0, 9) & ", 2: " & at(0, 8), shown(s))
        Assert.Equal(lRound1, shown(s))
        s.RoundList.SelectedIndex = 1
        Assert.Equal("3: " & at(1, 12) & ", " & at(1, 14), shown(s))
        Assert.Equal(lBefore, shown(s))
    End Sub

    <Fact>
    Public Sub RegisterNowRefusesAWrongKey()
        startProgram()
        Dim lScript As DialogScript = Nothing
        Using New DialogScript(
            Sub(f)
                CType(f, RegisterNow).KeyText.Text = "ABCD-1234-WXYZ"
                lScript = New DialogScript(DialogScript.answer(DialogResult.OK))
                Using lScript
                    CType(f, RegisterNow).RegisterButton.PerformClick()
                End Using
                CType(f, RegisterNow).DoneButton.PerformClick()
            End Sub)
            [Global].AppController.getMom().menuItem_RegisterNow.PerformClick()
        End Using
        Assert.StartsWith("MessageBoxForm: Bad key", lScript.Shown.Single())
        Assert.False([Global].AppController.getRegistrar().isFullyRegistered())
    End Sub

    <Fact>
    Public Sub HelpItemsAndPublishReturn()
        Dim lMom As MotherMDI = startProgram().getMom()
        lMom.menuItem_Tutorial.PerformClick()
        lMom.menuItem_Help.PerformClick()
        Dim lScript As New DialogScript(DialogScript.click("OKButton"), DialogScript.answer(DialogResult.OK))
        Using lScript
            lMom.menuItem_About.PerformClick()
            lMom.menuItem_Publish.PerformClick()
        End Using
        Assert.Contains("Unregistered Version, 1.70", lScript.Shown(0))
        ' Without a browser on the system the program says so itself.
        Assert.All(lScript.Shown.Skip(1), Sub(m) Assert.Equal("MessageBoxForm: Tournament | OK", m))
    End Sub
End Class

' Tests drive the division wizard, division manager and placement rules through scripts of
' actions, one per dialog shown, each filling a form's controls and pressing its buttons. Builder
' calls set up tournaments and divisions and supply the answers for each wizard page. Placed games
' are checked by assertWithinRules, which uses addRoutes to build every route a team can take
' through its pool and bracket. The outcome helper turns a rule check's PlacementResult into its
' joined messages. messageOf reads message boxes by reflection, and openFile fills file dialogs by
' walking their control tree with allControls.
Imports System.Reflection

Public Class WizardTests
    <Fact>
    Public Sub WizardMakesBothDivisionsAndPlacesEveryGameWithinTheRules()
        Dim lCup As Tournament = Builder.cup()
        Assert.Equal({"Success! All games were scheduled.", "Success! All games were scheduled."}, Builder.Summaries)
        For Each lDivision As Division In lCup.getDivisions()
            ' Every assignable game of each division must have a time slot, and the placed times
            ' must then pass the route checks in assertWithinRules.
            Assert.All(lDivision.GameGetter.getAssignableRoundGames().getAllGames().Cast(Of Game), Sub(g) Assert.True(g.isScheduled()))
            assertWithinRules(lDivision)
        Next
        Assert.Equal({15, 5}, lCup.getDivisions().Cast(Of Division).Select(Function(d) d.GameGetter.getAssignableRoundGames().getAllGames().Count))
    End Sub

    <Fact>
    Public Sub PauseHoldsPlacementAndContinueFinishesIt()
        Builder.newTournament("Cup")
        Dim lPage As Action(Of Form) = Builder.wizard("Pools", "PoolRadioBt", 8, "AutoRB")
        Dim lPaused As String = Nothing
        Builder.newDivision(Sub(f)
                                Dim s As PlacementSummery = TryCast(f, PlacementSummery)
                                ' lPaused makes the pause and continue steps run only on the first
                                ' showing of the summary page; later showings are just answered.
                                If s IsNot Nothing AndAlso lPaused Is Nothing Then
                                    s.StartButton.PerformClick()
                                    ' The engine's thread waits at its first report until the form runs again.
                                    Threading.Thread.Sleep(200)
                                    ' A second click on the same button pauses the run, and the
                                    ' test pumps the form's messages until the button's caption
                                    ' turns to Continue.
                                    s.StartButton.PerformClick()
                                    Builder.pumpUntil(Function() s.StartButton.Text = "Continue")
                                    ' Half a second more of message pumping gives a running
                                    ' placement time to move the counter, so a count still at 0
                                    ' shows that the pause held.
                                    Dim lUntil As Date = Now.AddMilliseconds(500)
                                    Builder.pumpUntil(Function() Now > lUntil)
                                    lPaused = s.PlacedGamesLabel.Text & " " & s.MainMessageLabel.Text
                                    s.StartButton.PerformClick()
                                    ' Continue must finish the run, which leaves OK enabled and
                                    ' Start disabled.
                                    Builder.pumpUntil(Function() s.OKButton.Enabled And Not s.StartButton.Enabled)
                                End If
                                lPage(f)
                            End Sub)
        Assert.Equal("0 Paused. Press 'Continue' to finish scheduling.", lPaused)
        Assert.Equal("Success! All games were scheduled.", Builder.Summaries.Single())
    End Sub

    ''' <summary>
    ''' Back on the first visit of every page after the first: the page shown next must be the one
    ''' shown before it. The division is then finished and placed as the wizard's answers say.
    ''' </summary>
    <Theory>
    <InlineData("PoolRadioBt", 6, "AdvancedRB")>
    <InlineData("BracketRadioBt", 6, "AutoRB")>
    <InlineData("PoolOnlyRB", 6, "AutoRB")>
    <InlineData("PoolOnlyRB", 6, "NoneRB")>
    Public Sub BackOnEachPageGoesBackAPage(ByVal pFormat As String, ByVal pTeams As Integer, ByVal pTime As String)
        Builder.newTournament("Cup")
        Dim lPage As Action(Of Form) = Builder.wizard("Open", pFormat, pTeams, pTime)
        Dim lShown As New List(Of String)
        Dim lBacks As New List(Of Integer)
        Dim lDivision As Division = Builder.newDivision(
            Sub(f)
                Dim lName As String = f.GetType().Name
                lShown.Add(lName)
                ' Back is pressed only on a page's first visit, never on the first page or on a
                ' message box. IndexOf finds the first entry, so if it equals the last index the
                ' name is new. A page shown again after Back is answered normally, so each page is
                ' backed out of once.
                If lShown.Count > 1 AndAlso f.Modal AndAlso lName <> "MessageBoxForm" AndAlso lShown.IndexOf(lName) = lShown.Count - 1 Then
                    lBacks.Add(lShown.Count - 1)
                    CType(f.Controls.Find("BackButton", True)(0), Button).PerformClick()
                Else
                    lPage(f)
                End If
            End Sub)
        ' Expected backs are 6, plus one unless the format is BracketRadioBt, one unless it is
        ' PoolOnlyRB, and two unless the time answer is NoneRB. For example, PoolRadioBt with
        ' AdvancedRB gives 6+1+1+2 = 10, and PoolOnlyRB with NoneRB gives 6+1+0+0 = 7.
        Assert.Equal(6 + If(pFormat = "BracketRadioBt", 0, 1) + If(pFormat = "PoolOnlyRB", 0, 1) + If(pTime = "NoneRB", 0, 2), lBacks.Count)
        ' A Back at index i means the page shown next, at i + 1, must be the page shown before it,
        ' at i - 1.
        Assert.All(lBacks, Sub(i) Assert.Equal(lShown(i - 1), lShown(i + 1)))
        Dim lGames = lDivision.GameGetter.getAssignableRoundGames().getAllGames().Cast(Of Game)
        Assert.All(lGames, Sub(g) Assert.Equal(pTime <> "NoneRB", g.isScheduled()))
        assertWithinRules(lDivision)
    End Sub

    ''' <summary>Remove on the time slot page takes a row the user picked, not the row the grid drew last.</summary>
    <Fact>
    Public Sub RemoveOnTheTimeslotPageTakesOnlyAPickedOpening()
        Builder.newTournament("Cup")
        Dim lPage As Action(Of Form) = Builder.wizard("Open", "BracketRadioBt", 4, "AdvancedRB")
        Dim lLeft As New List(Of String)
        Builder.newDivision(Sub(f)
                                Dim t As TimeslotForm = TryCast(f, TimeslotForm)
                                ' lLeft.Count = 0 limits the removals to the first showing of the
                                ' time slot page.
                                If t IsNot Nothing AndAlso lLeft.Count = 0 Then
                                    Builder.addOpening(t.MonthCalendar1, t.AxDTPicker1, t.AxDTPicker2, t.AddButton, Day1.AddHours(8), 2)
                                    ' This Remove comes before any row has been picked, so the
                                    ' label must stay at 2; once row 1 is picked, the next Remove
                                    ' must bring it to 0.
                                    t.RemoveButton.PerformClick()
                                    lLeft.Add(t.WinAvailLabel.Text)
                                    t.FieldOpenGrid.Row = 1
                                    t.RemoveButton.PerformClick()
                                    lLeft.Add(t.WinAvailLabel.Text)
                                End If
                                lPage(f)
                            End Sub)
        Assert.Equal({"2", "0"}, lLeft)
    End Sub

    ''' <summary>A single play area renamed on its first visit keeps its name when the page is shown again.</summary>
    <Fact>
    Public Sub ARenamedSinglePlayAreaKeepsItsName()
        Dim lApp As ApplicationController = startProgram()
        ' The first action presses Next on the tournament name page; the second renames the single
        ' play area in row 0, column 1 of the grid before going on.
        Using New DialogScript(DialogScript.click("NextButton"),
                               Sub(f)
                                   CType(f, FieldSetup).FieldNameDataGrid(0, 1) = "Centre Court"
                                   CType(f, FieldSetup).NextButton.PerformClick()
                               End Sub)
            lApp.getMom().MdiChildren.OfType(Of Intro)().Single().NewButton.PerformClick()
        End Using
        ' Settings reopens the play area page and Next leaves it without edits, so the stored name
        ' must be the one typed on the first visit.
        Using New DialogScript(DialogScript.click("NextButton"))
            Builder.divisionManager().SettingsButton.PerformClick()
        End Using
        Assert.Equal({"Centre Court"}, [Global].ivTournament.getFieldCollection().Cast(Of Field).Select(Function(a) a.Name))
    End Sub

    <Fact>
    Public Sub EmptyNameAndZeroGameLengthShowTheProgramsMessages()
        Builder.newTournament("Cup")
        Dim lPage As Action(Of Form) = Builder.wizard("Open", "BracketRadioBt", 4, "NoneRB")
        Dim lTried As New HashSet(Of Type)
        Dim lMessages As New List(Of String)
        Builder.newDivision(Sub(f)
                                ' lTried.Add returns False for a form type already handled, so
                                ' each of the two pages is tried with bad input once and then
                                ' answered by lPage.
                                If (TypeOf f Is DivisionSetup OrElse TypeOf f Is GameLength) AndAlso lTried.Add(f.GetType()) Then
                                    ' A single space must count as no name; Next on the game
                                    ' length page is pressed before lPage has filled in a length.
                                    If TypeOf f Is DivisionSetup Then CType(f, DivisionSetup).DivNameTextBox.Text = " "
                                    ' The nested script catches the message box raised by Next and
                                    ' records its text; messageOf also closes the box.
                                    Using New DialogScript(Sub(m) lMessages.Add(messageOf(m)))
                                        CType(f.Controls.Find("NextButton", True)(0), Button).PerformClick()
                                    End Using
                                End If
                                lPage(f)
                            End Sub)
        Assert.Equal({"Please enter a division name.", "You must enter your game length before continuing."}, lMessages)
        Assert.Equal("Open", [Global].ivTournament.getDivisions().Cast(Of Division).Single().Name)
    End Sub

    <Fact>
    Public Sub ManagerRenamesEditsRemovesAndSetsPlayAreas()
        Dim lCup As Tournament = Builder.cup()
        Dim lManager As DivisionManager = Builder.divisionManager()
        Using New DialogScript(Sub(f)
                                   CType(f, TournSetup).TournNameTextBox.Text = "Summer Cup"
                                   CType(f, TournSetup).NextButton.PerformClick()
                               End Sub)
            lManager.TournNameButton.PerformClick()
        End Using
        Assert.Equal("Summer Cup", lManager.TournNameLabel.Text)

        ' Edit Settings: the pages show the division as made; renamed, it keeps its schedule.
        Dim lKnockout As Division = lCup.getDivisions()(1)
        Dim lPage As Action(Of Form) = Builder.wizard("Finals", "BracketRadioBt", 6, "AdvancedRB")
        Dim lShownAs As String = Nothing
        lManager.DivisionList.Items(1).Selected = True
        ' Twenty copies of one action cover every page the wizard shows. On the DivisionSetup page
        ' the action records the name, team count and bracket choice before lPage answers the
        ' page.
        Using New DialogScript(Enumerable.Repeat(Of Action(Of Form))(
                Sub(f)
                    If TypeOf f Is DivisionSetup Then
                        Dim d As DivisionSetup = f
                        lShownAs = d.DivNameTextBox.Text & " " & d.TeamCntUpDown.Value & " " & d.BracketRadioBt.Checked
                    End If
                    lPage(f)
                End Sub, 20).ToArray())
            lManager.EditButton.PerformClick()
        End Using
        Assert.Equal("Knockout 6 True", lShownAs)
        Assert.Equal("Finals", lManager.DivisionList.Items(1).SubItems(1).Text)
        Assert.All(lKnockout.GameGetter.getAssignableRoundGames().getAllGames().Cast(Of Game), Sub(g) Assert.True(g.isScheduled()))

        ' Remove Division asks first; its openings leave the play areas with it.
        lManager.DivisionList.Items(0).Selected = True
        ' The confirmation is answered Yes, so the first division, Pools, is removed.
        Using New DialogScript(DialogScript.answer(DialogResult.Yes))
            lManager.RemoveButton.PerformClick()
        End Using
        Assert.Equal({"Finals"}, lCup.getDivisions().Cast(Of Division).Select(Function(d) d.Name))
        Assert.Equal(1, lManager.DivisionList.Items.Count)
        ' No opening left on any play area may still belong to the removed Pools division.
        Assert.DoesNotContain(lCup.getFieldCollection().Cast(Of Field).SelectMany(Function(a) a.getFieldOpenings().Cast(Of FieldOpening)), Function(o) o.getDivision().Name = "Pools")

        ' Available Playing Areas: a used area stays with the program's message; a new one can be
        ' added, picked by its row header and removed, and the list still takes clicks.
        Dim lMessages As New List(Of String)
        Using New DialogScript(Sub(f)
                                   Dim s As FieldSetup = f
                                   Dim g As DataGrid = s.FieldNameDataGrid
                                   Using New DialogScript(Sub(m) lMessages.Add(messageOf(m)))
                                       ' Remove on the current row, whose area is in use, must
                                       ' raise the message caught by this nested script and keep
                                       ' the area.
                                       s.RemoveField.PerformClick()
                                   End Using
                                   s.AddField.PerformClick()
                                   ' AddField adds a third row at index 2. Setting CurrentRowIndex
                                   ' and selecting that row picks it, and Remove must then take
                                   ' only the new area.
                                   g.CurrentRowIndex = 2
                                   g.Select(2)
                                   s.RemoveField.PerformClick()
                                   Dim lCell As Rectangle = g.GetCellBounds(0, 1)
                                   ' A left mouse-down inside cell (0, 1) is delivered through the
                                   ' grid's protected OnMouseDown by reflection, so the test fails
                                   ' if the grid throws after the removal.
                                   GetType(DataGrid).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New MouseEventArgs(MouseButtons.Left, 1, lCell.X + 2, lCell.Y + 2, 0)})
                                   s.NextButton.PerformClick()
                               End Sub)
            lManager.SettingsButton.PerformClick()
        End Using
        Assert.Equal({"Unable to remove Playing Area 1. It is currently in use by divisions in this tournament."}, lMessages)
        Assert.Equal({"Playing Area 1", "Playing Area 2"}, lCup.getFieldCollection().Cast(Of Field).Select(Function(a) a.Name))
        Assert.Equal("Available Playing Areas...", lManager.SettingsButton.Text)
    End Sub

    ''' <summary>
    ''' Go To Tournament Controller with a division left unfinished (its wizard cancelled on the first
    ''' page) shows the program's message, and the manager stays open for Edit Settings.
    ''' </summary>
    <Fact>
    Public Sub NotReadyDivisionKeepsTheManagerOpenForItsSettings()
        Builder.newTournament("Cup")
        ' Back on the first page of the new division's wizard leaves the division unfinished.
        Builder.newDivision(DialogScript.click("BackButton"))
        Dim lManager As DivisionManager = Builder.divisionManager()
        Dim lMessages As New List(Of String)
        Using New DialogScript(Sub(m) lMessages.Add(messageOf(m)))
            lManager.DoneButton.PerformClick()
        End Using
        Assert.StartsWith("Unable to render your game schedules. The following divisions are not ready:", lMessages.Single())
        Assert.Same(lManager, Builder.divisionManager())
        Assert.False(lManager.IsDisposed)
        lManager.DivisionList.Items(0).Selected = True
        ' Twenty copies of one page-answering action finish the wizard that Edit Settings opens
        ' for the unfinished division.
        Using New DialogScript(Enumerable.Repeat(Builder.wizard("Open", "BracketRadioBt", 4, "NoneRB"), 20).ToArray())
            lManager.EditButton.PerformClick()
        End Using
        Assert.Equal("Open", lManager.DivisionList.Items.Cast(Of ListViewItem).Single().SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub ImportedLeagueDivisionsAppearInTheManager()
        Builder.newTournament("Cup")
        Dim lLeague As String = tempFile("spring.lusa")
        ' The league file has a format line, a season name and a record marker. It holds one plain
        ' division of three teams, the first of which has a tab-separated extra field, and one
        ' split division with two conferences of two teams each. A last line sits outside any
        ' division.
        IO.File.WriteAllText(lLeague, "Format LUSA1.4" & vbCrLf & "Spring League" & vbCrLf & "*DIV_RECORDS*" & vbCrLf &
            "*BEGIN_DIV*" & vbCrLf & "U10 Girls" & vbCrLf & "Hawks" & vbTab & "J. Smith" & vbCrLf & "Owls" & vbCrLf & "Eagles" & vbCrLf & "*END_DIV*" & vbCrLf &
            "*BEGIN_SPLIT_DIV*" & vbCrLf & "U12 Boys" & vbCrLf & "*BEGIN_CONF*" & vbCrLf & "North" & vbCrLf & "Bears" & vbCrLf & "Wolves" & vbCrLf & "*END_CONF*" & vbCrLf &
            "*BEGIN_CONF*" & vbCrLf & "South" & vbCrLf & "Lynx" & vbCrLf & "Foxes" & vbCrLf & "*END_CONF*" & vbCrLf & "*END_SPLIT_DIV*" & vbCrLf & "Recreational" & vbCrLf)
        Dim lNotLeague As String = tempFile("other.lusa")
        IO.File.WriteAllText(lNotLeague, "Team list" & vbCrLf)
        Dim lMessages As New List(Of String)
        Dim lLeagueName As String = Nothing
        Using New DialogScript(Sub(f)
                                   Dim s As ImportSeason = f
                                   For Each lFile In {lNotLeague, lLeague}
                                       ' Browse opens a file dialog that openFile answers, and any
                                       ' message box raised is recorded. The Import button's state
                                       ' is recorded after each file: the refused file must leave
                                       ' it disabled, and the league file must enable it.
                                       Using New DialogScript(Sub(d) openFile(d, lFile), Sub(m) lMessages.Add(messageOf(m)))
                                           s.BrowseButton.PerformClick()
                                       End Using
                                       lMessages.Add("Import " & s.ImportButton.Enabled)
                                   Next
                                   lLeagueName = s.Label2.Text
                                   s.ImportButton.PerformClick()
                               End Sub)
            Builder.divisionManager().ImportButton.PerformClick()
        End Using
        Assert.Equal({"This file is not in a valid Sports Scheduler 2003 format.", "Import False", "Import True"}, lMessages)
        Assert.Equal("Spring League", lLeagueName)
        ' Only the two divisions inside their markers are imported; the trailing Recreational line
        ' adds none. Bears and Lynx, first in their conferences, take seeds 1 and 2.
        Assert.Equal({"U10 Girls", "U12 Boys"}, Builder.divisionManager().DivisionList.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        ' Conferences are merged by rank: each conference's first, then each one's second.
        Assert.Equal({"Hawks 1", "Owls 2", "Eagles 3", "Bears 1", "Lynx 2", "Wolves 3", "Foxes 4"},
                     [Global].ivTournament.getDivisions().Cast(Of Division).SelectMany(Function(d) d.getTeamCollection().Cast(Of Team).OrderBy(Function(t) t.Seed)).Select(Function(t) t.Name & " " & t.Seed))
    End Sub

    ''' <summary>
    ''' The rule checks on the Cup's pool-and-bracket division and on a double-elimination one:
    ''' per-day caps and rest for pool, winners and consolation games, each part with its own rest.
    ''' A cap counts every game a team may play that day, pool and bracket alike.
    ''' </summary>
    <Fact>
    Public Sub PlacementRulesKeepCapsAndRestForEachPart()
        Dim lPools As Division = Builder.cup().getDivisions()(0)
        Dim lRules As PlacementConstraints = lPools.getPlacementConstraints()
        lRules.setPoolPlayMinTimeBetween(New TimeSpan(0, 30, 0))
        lRules.setWinBracketMinTimeBetween(New TimeSpan(1, 30, 0))
        Dim lTeam As Team = lPools.getTeamCollection()(0)
        ' These are the first team's pool games in time order. The asserts below rely on the first
        ' two being on one day and the third on a later day.
        Dim lGames As List(Of Game) = lPools.getPoolManager().getPool(lTeam).getRoundGamesCollection().getAllGames().Cast(Of Game).Where(Function(g) g.hasTeam(lTeam)).OrderBy(Function(g) g.getTimeSlot().getTime()).ToList()
        Dim lDay1 As Date = lGames(0).getTimeSlot().getTime().Date
        Dim lOnDay2 As Date = lGames(2).getTimeSlot().getTime()
        Dim lFinal As BracketNode = lPools.getBracket().getWinningNode()
        Dim lSemiGame As Game = lFinal.getPreviousTopNode().getGame()
        Dim lSemi As Date = lSemiGame.getTimeSlot().getTime()
        ' Moving the third pool game to 13:00 on the first day would give the team three games
        ' that day, above the pool cap of 2.
        Assert.Equal("Possible for 2 games per day to be exceeded in pool play.", outcome(lRules.doesExceedMaxGames(lGames(2), slot(lDay1.AddHours(13)), False)))
        ' A candidate 89 minutes after the third game fails, while 90 minutes after or 90 minutes
        ' before passes. The required start-to-start gap is therefore 90 minutes: game length plus
        ' the 30 minutes of rest.
        Assert.Equal("Possible for team to not rest the required 0 hours and 30 minutes.", outcome(lRules.hasEnoughRestTime(slot(lOnDay2.AddMinutes(89)), lGames(0), lGames(2), False)))
        Assert.Equal("", outcome(lRules.hasEnoughRestTime(slot(lOnDay2.AddMinutes(90)), lGames(0), lGames(2), False)))
        Assert.Equal("", outcome(lRules.hasEnoughRestTime(slot(lOnDay2.AddMinutes(-90)), lGames(0), lGames(2), False)))
        Assert.Equal("Team can't be 2 places at the same time.", outcome(lRules.hasEnoughRestTime(slot(lOnDay2), lGames(0), lGames(2), False)))
        ' A second pool game on the semi-finals' day makes three games that day for a semi-finalist.
        Assert.Equal("Possible for 2 games per day to be exceeded in winners bracket.", outcome(lRules.doesExceedMaxGames(lGames(0), slot(lOnDay2.Date.AddHours(6)), False)))
        ' A start 149 minutes after the semi-final fails. As with the 90-minute boundary above,
        ' the gap needed is game length plus rest, here 90 minutes.
        Assert.Equal("Possible for team to not rest the required 1 hours and 30 minutes.", outcome(lRules.hasEnoughRestTime(slot(lSemi.AddMinutes(149)), lFinal.getGame(), lSemiGame, False)))
        ' Three hours after the semi-final satisfies the rest rule, so withinConstraints reports
        ' the daily cap instead; two days later both rules pass.
        Assert.Equal("Possible for 2 games per day to be exceeded in winners bracket.", outcome(lRules.withinConstraints(lFinal.getGame(), slot(lSemi.AddHours(3)), False)))
        Assert.Equal("", outcome(lRules.withinConstraints(lFinal.getGame(), slot(lSemi.AddDays(2)), False)))

        ' Double elimination, 4 teams: games 1 and 2 lose into game 4, whose winner plays game 5.
        Builder.newTournament("Cup")
        Dim lPage As Action(Of Form) = Builder.wizard("Double", "BracketRadioBt", 4, "NoneRB")
        Dim lDouble As Division = Builder.newDivision(Sub(f)
                                                          If TypeOf f Is BracketSetup Then CType(f, BracketSetup).DoubleEliminationRB.Checked = True
                                                          lPage(f)
                                                      End Sub)
        lRules = lDouble.getPlacementConstraints()
        lRules.setLossBracketMinTimeBetween(New TimeSpan(0, 45, 0))
        Dim lGame As Func(Of Integer, Game) = Function(i) lDouble.GameGetter.getAllRoundGames().getAllGames().Cast(Of Game).Single(Function(g) g.getID() = i)
        lGame(4).setTimeSlot(slot(Builder.Day1.AddHours(10)))
        lGame(5).setTimeSlot(slot(Builder.Day1.AddHours(13)))
        ' 10 * 60 + 104 minutes puts the candidate at 11:44, 104 minutes after game 4 starts,
        ' which is short of the gap that 45 minutes of loser bracket rest need.
        Assert.Equal("Possible for team to not rest the required 0 hours and 45 minutes.", outcome(lRules.hasEnoughRestTime(slot(Builder.Day1.AddMinutes(10 * 60 + 104)), lGame(5), lGame(4), False)))
        ' Losing game 1 that morning would mean games 4 and 5 the same day.
        Assert.Equal("Possible for 2 games per day to be exceeded in consolation bracket.", outcome(lRules.doesExceedMaxGames(lGame(1), slot(Builder.Day1.AddHours(7)), False)))
        lGame(1).setTimeSlot(slot(Builder.Day1.AddHours(7)))
        ' With game 1 now placed at 7:00, putting game 5 at 13:00 the same day fails the same way;
        ' on the next day it passes.
        Assert.Equal("Possible for 2 games per day to be exceeded in consolation bracket.", outcome(lRules.doesExceedMaxGames(lGame(5), slot(Builder.Day1.AddHours(13)), False)))
        Assert.Equal("", outcome(lRules.doesExceedMaxGames(lGame(5), slot(Builder.Day1.AddDays(1)), False)))
    End Sub

    ''' <summary>
    ''' Builds a candidate slot at the given time on the current tournament's first play area, so
    ''' the tournament must have at least one area.
    ''' </summary>
    Private Shared Function slot(ByVal pTime As Date) As TimeSlot
        Dim lSlot As New TimeSlot
        lSlot.setTime(pTime)
        lSlot.setField([Global].ivTournament.getFieldCollection().item(0))
        Return lSlot
    End Function

    ''' <summary>The rule check's messages, or "" when it passes.</summary>
    Private Shared Function outcome(ByVal pResult As PlacementResult) As String
        ' success must be set exactly when there are no messages; otherwise the test fails here.
        Assert.Equal(pResult.success, pResult.getMessages().Count = 0)
        Return String.Join(" ", pResult.getMessages().Cast(Of String))
    End Function

    ''' <summary>The text of a message box (Mono's MessageBoxForm keeps it in a field).</summary>
    Private Shared Function messageOf(ByVal pBox As Form) As String
        ' Setting DialogResult closes the modal box so the script can go on. If the form has no
        ' msgbox_text field, GetField returns Nothing and the GetValue call throws.
        pBox.DialogResult = DialogResult.OK
        Return CStr(pBox.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(pBox))
    End Function

    ''' <summary>Types the path into an open-file dialog's name box and clicks Open.</summary>
    Private Shared Sub openFile(ByVal pDialog As Form, ByVal pPath As String)
        Dim lControls As IEnumerable(Of Control) = allControls(pDialog)
        ' The file name box is taken to be the first editable drop-down; First throws if the
        ' dialog has none.
        lControls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pPath
        lControls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
    End Sub

    Private Shared Function allControls(ByVal pParent As Control) As IEnumerable(Of Control)
        ' The walk is recursive and lazy: each control comes before all its descendants, depth
        ' first, and the tree is walked again on every enumeration.
        Return pParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(allControls(c)))
    End Function

    ''' <summary>
    ''' Checks placed games against the division's rules on every route a team can take: its pool
    ''' games, then each bracket path from a node its pool or its seed leads into. On each route no
    ''' day holds more games than the smallest cap in use, and a game starts no sooner than the
    ''' previous one on that day ends plus the rest.
    ''' </summary>
    Private Shared Sub assertWithinRules(ByVal pDivision As Division)
        Dim lRules As PlacementConstraints = pDivision.getPlacementConstraints()
        ' One cap covers every route: the smallest of the pool, winners and losers daily limits.
        ' If pools allow 2 and brackets 3, each day on a route may hold at most 2 games.
        Dim lCap As Integer = {lRules.getPoolPlayMaxGamesPerDay(), lRules.getWinBracketMaxGamesPerDay(), lRules.getLossBracketMaxGamesPerDay()}.Min()
        ' The gap uses the pool rest for bracket games too. With a 60-minute game and 30 minutes
        ' of rest, a 9:00 game allows the next one at 10:30 but not at 10:29.
        Dim lGap As TimeSpan = pDivision.getGameLength() + lRules.getPoolPlayMinTimeBetween()
        Dim lNodes As IEnumerable(Of BracketNode) = If(pDivision.hasBracket, pDivision.getBracket().getNodes().Cast(Of BracketNode), Enumerable.Empty(Of BracketNode)())
        For Each lTeam As Team In pDivision.getTeamCollection()
            Dim lPool As Pool = If(pDivision.hasPools, pDivision.getPoolManager().getPool(lTeam), Nothing)
            Dim lPoolGames As New List(Of Game)
            If lPool IsNot Nothing Then lPoolGames.AddRange(lPool.getRoundGamesCollection().getAllGames().Cast(Of Game).Where(Function(g) g.hasTeam(lTeam)))
            Dim lRoutes As New List(Of List(Of Game)) From {lPoolGames}
            ' Without pools, a team enters the bracket at nodes that name it as top or bottom
            ' team; with pools, it enters at nodes fed by its pool.
            For Each lNode In lNodes.Where(Function(n) If(lPool Is Nothing, n.getTopTeam() Is lTeam OrElse n.getBottomTeam() Is lTeam, n.getPreviousTopPool() Is lPool OrElse n.getPreviousBottomPool() Is lPool))
                addRoutes(lNode, lPoolGames, lRoutes)
            Next
            For Each lRoute In lRoutes
                Dim lTimes As List(Of Date) = lRoute.Where(Function(g) g.isScheduled()).Select(Function(g) g.getTimeSlot().getTime()).OrderBy(Function(t) t).ToList()
                ' Grouping by date yields only non-empty groups, so the lower bound of 1 always
                ' holds and only the cap can fail.
                Assert.All(lTimes.GroupBy(Function(t) t.Date), Sub(d) Assert.InRange(d.Count(), 1, lCap))
                For i As Integer = 1 To lTimes.Count - 1
                    ' Only neighbours on the same day are compared; games on different days need
                    ' no rest.
                    If lTimes(i).Date = lTimes(i - 1).Date Then Assert.True(lTimes(i) >= lTimes(i - 1) + lGap, lTeam.Name & " rests too little before " & lTimes(i))
                Next
            Next
        Next
    End Sub

    Private Shared Sub addRoutes(ByVal pNode As BracketNode, ByVal pBefore As List(Of Game), ByVal pRoutes As List(Of List(Of Game)))
        ' Each route gets its own copy, so routes that branch from this node do not share a list.
        Dim lRoute As New List(Of Game)(pBefore)
        lRoute.Add(pNode.getGame())
        ' Every prefix of a path is kept as a route, so partial paths are checked as well as
        ' complete ones.
        pRoutes.Add(lRoute)
        ' The winner's and the loser's next nodes are both followed; Nothing ends that branch.
        For Each lNext In {pNode.getWinnerNode(), pNode.getLoserNode()}
            If lNext IsNot Nothing Then addRoutes(lNext, lRoute, pRoutes)
        Next
    End Sub
End Class

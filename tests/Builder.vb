''' <summary>
''' Builds test data through the program's own forms, page by page as a user would: File > New
''' makes the tournament "Cup" with the play areas "Playing Area 1" and "Playing Area 2", and the
''' division manager's Create Division wizard makes two divisions, both placed automatically with
''' every game in a slot: "Pools" (Pool &amp; Bracket, 8 teams in 2 pools of 4, two from each pool
''' to a 4-team single elimination bracket; Standard time, openings 8:00-14:00 on both areas on Day1
''' and the two days after) and "Knockout" (Bracket, 6 teams, single elimination; Round By Round
''' time, one opening a round, a day a round from the fourth day on). Games last 1:00; each part
''' allows at most 2 games a day and needs 1:00 rest.
''' </summary>
Public Module Builder
    Public ReadOnly Day1 As New Date(2030, 6, 1)
    ''' <summary>The summary page's message after each placement since newTournament.</summary>
    Public Summaries As New List(Of String)

    ''' <summary>The tournament "Cup"; getDivisions() holds "Pools", then "Knockout".</summary>
    Public Function cup() As Tournament
        newTournament("Cup")
        newDivision(wizard("Pools", "PoolRadioBt", 8, "AutoRB"))
        newDivision(wizard("Knockout", "BracketRadioBt", 6, "AdvancedRB"))
        Return [Global].ivTournament
    End Function

    ''' <summary>From the program's start: File > New with the name and two play areas.</summary>
    Public Sub newTournament(ByVal pName As String)
        Dim lApp As ApplicationController = startProgram()
        Summaries.Clear()
        Using New DialogScript(
            Sub(f)
                CType(f, TournSetup).TournNameTextBox.Text = pName
                CType(f, TournSetup).NextButton.PerformClick()
            End Sub,
            Sub(f)
                CType(f, FieldSetup).AddField.PerformClick()
                CType(f, FieldSetup).NextButton.PerformClick()
            End Sub)
            lApp.getMom().MdiChildren.OfType(Of Intro)().Single().NewButton.PerformClick()
        End Using
    End Sub

    Public Function divisionManager() As DivisionManager
        Return [Global].AppController.getMom().MdiChildren.OfType(Of DivisionManager)().Single()
    End Function

    ''' <summary>Create Division in the division manager, each page answered by pPage.</summary>
    Public Function newDivision(ByVal pPage As Action(Of Form)) As Division
        Using lScript As New DialogScript(Enumerable.Repeat(pPage, 60).ToArray())
            divisionManager().NewButton.PerformClick()
        End Using
        Return CType([Global].ivTournament.getDivisions()(getDivisionCount() - 1), Division)
    End Function

    Private Function getDivisionCount() As Integer
        Return [Global].ivTournament.getDivisions().Count
    End Function

    ''' <summary>
    ''' Answers every wizard page: pFormat and pTime name the format and time radio buttons of the
    ''' DivisionSetup and BigTimeChoice pages. The summary page is started and accepted once
    ''' placement ends; the question to release unused time is answered Yes (a new script: a step's
    ''' own script does not tick while the step runs).
    ''' </summary>
    Public Function wizard(ByVal pName As String, ByVal pFormat As String, ByVal pTeams As Integer, ByVal pTime As String) As Action(Of Form)
        Return Sub(f)
                   If TypeOf f Is DivisionSetup Then
                       Dim d As DivisionSetup = f
                       d.DivNameTextBox.Text = pName
                       CType(d.Controls.Find(pFormat, True)(0), RadioButton).Checked = True
                       d.TeamCntUpDown.Text = CStr(pTeams)
                   ElseIf TypeOf f Is PoolSetup Then
                       Dim p As PoolSetup = f
                       p.NumPoolComboBox.SelectedIndex = 1
                       p.NumWinningTeamsComboBox.SelectedIndex = 1
                   ElseIf TypeOf f Is GameLength Then
                       Dim g As GameLength = f
                       g.GameLengthEdBox.Text = "01:00"
                       For Each lCap As ComboBox In {g.PoolMaxPerDay, g.WinnersMaxPerDay, g.LosersMaxPerDay}
                           lCap.SelectedIndex = 1
                       Next
                       For Each lRest As AxMSMask.AxMaskEdBox In {g.PoolMinTimeEdBox, g.WinMinTimeEdBox, g.ConMinTimeEdBox}
                           lRest.Text = "01:00"
                       Next
                   ElseIf TypeOf f Is BigTimeChoice Then
                       CType(f.Controls.Find(pTime, True)(0), RadioButton).Checked = True
                   ElseIf TypeOf f Is AutoTimeslots Then
                       Dim a As AutoTimeslots = f
                       ' Openings are added once: the page keeps them when it is shown again.
                       If CInt(a.TotalLabel.Text) < CInt(a.ReqLabel.Text) Then
                           For lField As Integer = 0 To 1
                               a.FieldListBox.SelectedIndex = lField
                               For lDay As Integer = 0 To 2
                                   addOpening(a.MonthCalendar1, a.AxDTPicker1, a.AxDTPicker2, a.AddButton, Day1.AddDays(lDay).AddHours(8), 6)
                               Next
                           Next
                       End If
                   ElseIf TypeOf f Is TimeslotForm Then
                       roundByRound(f)
                   ElseIf TypeOf f Is PlacementSummery Then
                       place(f)
                       Summaries.Add(CType(f, PlacementSummery).MainMessageLabel.Text)
                       Using New DialogScript(DialogScript.answer(DialogResult.Yes))
                           CType(f, PlacementSummery).OKButton.PerformClick()
                       End Using
                       Return
                   End If
                   CType(f.Controls.Find("NextButton", True)(0), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Adds an opening of pSlots one-hour slots from pStart on the page's selected area.</summary>
    Public Sub addOpening(ByVal pCalendar As MonthCalendar, ByVal pOpen As DateTimePicker, ByVal pClose As DateTimePicker, ByVal pAdd As Button, ByVal pStart As Date, ByVal pSlots As Integer)
        pCalendar.SetDate(pStart.Date)
        pOpen.Value = pStart
        pClose.Value = pStart.AddHours(pSlots)
        pAdd.PerformClick()
    End Sub

    ''' <summary>
    ''' For each round, as many slots of each part (winners, consolation, pool) as the page says the
    ''' round needs, on area 1 or 2 by turns, from 8:00 on a day of its own (from the fourth day on,
    ''' after the other division's openings), an hour between parts.
    ''' </summary>
    Private Sub roundByRound(ByVal t As TimeslotForm)
        For lRound As Integer = 0 To t.RoundListBox.Items.Count - 1
            Dim lStart As Date = Day1.AddDays(3 + lRound).AddHours(8)
            t.RoundListBox.SelectedIndex = lRound
            t.FieldListBox.SelectedIndex = lRound Mod 2
            For Each lPart In {Tuple.Create(t.WinnerRadioButton, t.WinReqLabel, t.WinAvailLabel),
                               Tuple.Create(t.LooserRadioButton, t.ConReqLabel, t.ConAvailLabel),
                               Tuple.Create(t.PoolRadioButton, t.PoolReqLabel, t.PoolAvailLabel)}
                Dim lNeeded As Integer = CInt(lPart.Item2.Text) - CInt(lPart.Item3.Text)
                If lNeeded > 0 Then
                    lPart.Item1.Checked = True
                    addOpening(t.MonthCalendar1, t.AxDTPicker1, t.AxDTPicker2, t.AddButton, lStart, lNeeded)
                    lStart = lStart.AddHours(lNeeded + 1)
                End If
            Next
        Next
    End Sub

    ''' <summary>In the tournament controller, types the shown game's scores, picks the result they give, then Submit.</summary>
    Public Sub submit(ByVal pTC As TournamentController, ByVal pHome As Integer, ByVal pAway As Integer)
        pTC.HomeScoreBox.Text = CStr(pHome)
        pTC.AwayScoreBox.Text = CStr(pAway)
        CType(If(pHome > pAway, pTC.HomeWin_RB, If(pHome < pAway, pTC.AwayWin_RB, pTC.Tie_RB)), RadioButton).Checked = True
        pTC.SubmitButton.PerformClick()
    End Sub

    ''' <summary>Clicks Start on the summary page and waits until placement has ended.</summary>
    Public Sub place(ByVal s As PlacementSummery)
        s.StartButton.PerformClick()
        pumpUntil(Function() s.OKButton.Enabled And Not s.StartButton.Enabled)
    End Sub

    ''' <summary>Lets the forms run until pDone gives True, or a minute has gone.</summary>
    Public Sub pumpUntil(ByVal pDone As Func(Of Boolean))
        Dim lEnd As Date = Now.AddSeconds(60)
        Do Until pDone() Or Now > lEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Module

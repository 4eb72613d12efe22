''' <summary>
''' The Reports menu on the Cup tournament (Builder) with results entered through the tournament
''' controller: each viewer is opened as MotherMDI opens it, each layout is built with the viewer's
''' Build button, and the rows are read from the viewer's grid.
''' </summary>
Public Class ReportTests
    Implements IDisposable

    ''' <summary>
    ''' Division index, round, game, home and away score: all of Pool 1 (Team 1 3-0-0, Team 4 2-1-0,
    ''' Team 8 and Team 6 0-2-1, Team 8 ahead on points scored), three games of Pool 2, and Knockout's
    ''' game 17, whose winner meets the BYE winner in game 20.
    ''' </summary>
    Private Shared ReadOnly Results As Integer()() = {
        ({0, 1, 1, 3, 1}), ({0, 1, 2, 0, 2}), ({0, 1, 3, 1, 0}), ({0, 1, 4, 2, 2}), ({0, 1, 5, 2, 0}), ({0, 1, 6, 0, 1}),
        ({0, 1, 7, 2, 1}), ({0, 1, 8, 1, 0}), ({0, 1, 12, 3, 0}), ({1, 1, 17, 3, 2})}

    Private Shared Sub played()
        Builder.cup()
        enterResults()
    End Sub

    Private Shared Sub enterResults()
        For Each r In Results
            [Global].AppController.switchToMode(APPLICATION_MODE.TOURNAMENT_CONTROLLER)
            Dim c As TournamentController = mom().MdiChildren.OfType(Of TournamentController)().Single()
            c.DivisionList.SelectedIndex = r(0)
            c.RoundList.SelectedIndex = r(1) - 1
            c.GameList.SelectedIndex = c.GameList.Items.IndexOf("Game " & r(2))
            Builder.submit(c, r(3), r(4))
        Next
    End Sub

    Private Shared Function mom() As MotherMDI
        Return [Global].AppController.getMom()
    End Function

    ''' <summary>The grid's rows, each as its cell values.</summary>
    Private Shared Function rows(ByVal pViewer As CrystalDecisions.Windows.Forms.CrystalReportViewer) As List(Of Object())
        Return pViewer.Controls.OfType(Of DataGridView)().Single().Rows.Cast(Of DataGridViewRow)() _
            .Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value).ToArray()).ToList()
    End Function

    ''' <summary>Asserts the rows come in the order of the keys (area, time, division by column).</summary>
    Private Shared Sub assertOrder(ByVal pRows As List(Of Object()), ByVal ParamArray pColumns() As Integer)
        Dim lKey As Func(Of Object(), String) = Function(r) String.Join(vbTab, pColumns.Select(Function(i) If(TypeOf r(i) Is Date, CDate(r(i)).ToString("yyyyMMddHHmm"), r(i).ToString())))
        Assert.Equal(pRows.OrderBy(lKey, StringComparer.Ordinal).Select(lKey), pRows.Select(lKey))
    End Sub

    Private Shared Function game(ByVal pDivision As String, ByVal pId As Object) As Game
        Return [Global].ivTournament.getDivisions.Cast(Of Division)().Single(Function(d) d.Name = pDivision).GameGetter.getAllRoundGames.getAllGames.Cast(Of Game)().Single(Function(g) g.getID = CInt(pId))
    End Function

    ''' <summary>The score a row shows: the entered result, a blank line to fill in, or nothing for a BYE.</summary>
    Private Shared Function score(ByVal pDivision As String, ByVal pId As Object, ByVal pAway As Object) As String
        Dim lResult = Results.FirstOrDefault(Function(r) r(2) = CInt(pId) And r(0) = If(pDivision = "Pools", 0, 1))
        Return If(lResult IsNot Nothing, lResult(3) & "-" & lResult(4), If(CStr(pAway) = "BYE", "", "___ - ___"))
    End Function

    <Fact>
    Public Sub GamesReportShowsEveryGameInEachLayoutWithAndWithoutByes()
        played()
        mom().menuItem_GameReport.PerformClick()
        Dim v As GameReportViewer = mom().MdiChildren.OfType(Of GameReportViewer)().Single()
        ' Columns: PlayingArea, GameTime, GameType, Round, DivisionName, GameNumber, HomeTeam, AwayTeam, Score.
        For Each lByes In {False, True}
            For lLayout As Integer = 0 To 3
                v.ReportList.SelectedIndex = lLayout
                v.IncludeByeCheckBox.Checked = lByes
                v.BuildButton.PerformClick()
                Dim lRows = rows(v.CrystalReportViewer1)
                ' Pools has 15 games, 12 in pools; Knockout 7, two of them BYEs (Team 1 and Team 2).
                Assert.Equal(If(lLayout = 3, 12, If(lByes, 22, 20)), lRows.Count)
                For Each r In lRows
                    Dim lGame As Game = game(r(4), r(5))
                    Assert.Equal(If(lGame.isScheduled, lGame.getTimeSlot.getField.Name, "Unassigned"), CStr(r(0)))
                    Assert.Equal(If(lGame.isScheduled, CObj(lGame.getTimeSlot.getTime), DBNull.Value), r(1))
                    Assert.Equal(score(r(4), r(5), r(7)), r(8))
                    Assert.True(lLayout < 3 Or CStr(r(2)) = "pool play")
                Next
                assertOrder(lRows, {({0, 1}), ({1, 0}), ({4, 1, 0}), ({4, 1, 0})}(lLayout))
                Assert.Equal(If(lByes And lLayout < 3, 2, 0), lRows.Where(Function(r) CStr(r(7)) = "BYE").Count)
                If lLayout < 3 Then
                    ' Game 20: Team 1 through its BYE against Team 4, the winner of game 17.
                    Assert.Equal({"Team 1", "Team 4"}, lRows.Single(Function(r) CStr(r(5)) = "20").Skip(6).Take(2).Cast(Of String)())
                End If
            Next
        Next
        ' Print and Export are refused in a trial copy; behind that gate Print opens the preview.
        Dim lScript As New DialogScript(DialogScript.answer(DialogResult.No), DialogScript.answer(DialogResult.No))
        Using lScript
            v.PrintButton.PerformClick()
            v.ExportButton.PerformClick()
        End Using
        Assert.Equal(Enumerable.Repeat("MessageBoxForm: Unregistered Version | Yes | No", 2), lScript.Shown)
        lScript = New DialogScript(DialogScript.answer(DialogResult.Cancel))
        Using lScript
            v.CrystalReportViewer1.PrintReport()
        End Using
        Assert.StartsWith("PrintPreviewDialog", lScript.Shown.Single())
    End Sub

    <Fact>
    Public Sub TimeslotReportShowsEverySlotInEachLayoutFromTheMenuAndThePlacementSummary()
        ' Pools as in Builder.cup, with the report opened from its placement summary page.
        Dim lFromSummary As List(Of Object()) = Nothing
        Dim lPage As Action(Of Form) = Builder.wizard("Pools", "PoolRadioBt", 8, "AutoRB")
        Builder.newTournament("Cup")
        Builder.newDivision(
            Sub(f)
                If TypeOf f Is PlacementSummery Then
                    Builder.place(f)
                    ' The page itself is modal too: the script's steps pass over it.
                    Using New DialogScript(Enumerable.Repeat(Of Action(Of Form))(
                        Sub(r)
                            If TypeOf r Is FieldReportViewer Then
                                CType(r, FieldReportViewer).BuildButton.PerformClick()
                                lFromSummary = rows(CType(r, FieldReportViewer).CrystalReportViewer1)
                                r.Close()
                            End If
                        End Sub, 2).ToArray())
                        CType(f, PlacementSummery).ViewTimeslotsButton.PerformClick()
                    End Using
                End If
                lPage(f)
            End Sub)
        Assert.Equal(15, lFromSummary.Where(Function(r) CStr(r(4)) <> "").Count)
        assertOrder(lFromSummary, 0, 1)
        Builder.newDivision(Builder.wizard("Knockout", "BracketRadioBt", 6, "AdvancedRB"))
        enterResults()

        mom().menuItem_PlayAreaReport.PerformClick()
        Dim v As FieldReportViewer = mom().MdiChildren.OfType(Of FieldReportViewer)().Single()
        ' Columns: AreaName, GameTime, Round, Division, GameNumber, HomeTeam, AwayTeam, Score.
        For lLayout As Integer = 0 To 2
            v.ReportList.SelectedIndex = lLayout
            v.BuildButton.PerformClick()
            Dim lRows = rows(v.CrystalReportViewer1)
            ' Every placed game once (Pools 15, Knockout 5 besides its BYEs), and the free slots.
            Assert.Equal(20, lRows.Where(Function(r) CStr(r(4)) <> "").Select(Function(r) r(3) & r(4)).Distinct().Count)
            For Each r In lRows
                If CStr(r(4)) = "" Then
                    Assert.Equal({"N/A", "", "", ""}, {CStr(r(2)), CStr(r(5)), CStr(r(6)), CStr(r(7))})
                Else
                    Dim lGame As Game = game(r(3), r(4))
                    Assert.Equal(lGame.getTimeSlot.getField.Name, CStr(r(0)))
                    Assert.Equal(lGame.getTimeSlot.getTime, CDate(r(1)))
                    Assert.Equal(score(r(3), r(4), r(6)), CStr(r(7)))
                End If
            Next
            assertOrder(lRows, {({0, 1}), ({1, 0}), ({3, 1, 0})}(lLayout))
            Assert.Equal({"Team 1", "Team 4"}, lRows.Single(Function(r) CStr(r(4)) = "20").Skip(5).Take(2).Cast(Of String)())
        Next
    End Sub

    <Fact>
    Public Sub PoolRankingsShowEachPoolsTeamsInTheirOrder()
        played()
        mom().menuItem_RankingReports.PerformClick()
        Dim v As RankingReportViewer = mom().MdiChildren.OfType(Of RankingReportViewer)().Single()
        ' Rank is the bracket seed (Pool 1's first is 1, Pool 2's first is 2), "out" for the rest.
        Assert.Equal({"Pools 1 Pool 1 Team 1 3-0-0 9", "Pools 3 Pool 1 Team 4 2-1-0 6",
                      "Pools out Pool 1 Team 8 0-2-1 1", "Pools out Pool 1 Team 6 0-2-1 1",
                      "Pools 2 Pool 2 Team 5 2-0-0 6", "Pools 4 Pool 2 Team 2 1-1-0 3",
                      "Pools out Pool 2 Team 7 0-1-0 0", "Pools out Pool 2 Team 3 0-1-0 0"},
                     rows(v.CrystalReportViewer1).Select(Function(r) String.Join(" ", r.Take(6))))
    End Sub

    ''' <summary>
    ''' Closes the tournament's forms (without a new intro: startProgram opens one) and finalizes
    ''' them while the display still serves them; left to the end of the run they fail the run.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        [Global].AppController.isExitingTournament = True
        [Global].AppController.unloadTournament(False)
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class

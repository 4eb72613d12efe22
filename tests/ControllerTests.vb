Imports System.IO

''' <summary>
''' Results through the tournament controller's own handlers, pool rankings, bracket advance, the
''' bracket viewer, and, behind the registration gate, the bracket's print, image and HTML export.
''' "Pools" (Builder.cup) has pool 1 = Team 1, 8, 6, 4 (games 1-6) and pool 2 = Team 2, 7, 5, 3
''' (games 7-12); two from each pool go to a 4-team bracket (games 13, 14, final 15).
''' </summary>
Public Class ControllerTests
    Implements IDisposable
    ' Pool 1: Team 6 and Team 1 are both 2-1 (6 points) and Team 6 beat Team 1, so head to head
    ' ranks Team 6 first although Team 1 scored 13 to 2; Team 4 and Team 8 are both 1-2 and Team 4
    ' beat Team 8. Pool 2, with ties (3/0/1 points): Team 3 7, Team 2 5, Team 7 4, Team 5 0.
    Private Shared ReadOnly Pool1 As Object() = {"Team 1", 8, "Team 8", 0, "Team 6", 1, "Team 1", 0, "Team 1", 5, "Team 4", 0,
                                                 "Team 8", 1, "Team 6", 0, "Team 4", 2, "Team 8", 1, "Team 6", 1, "Team 4", 0}
    Private Shared ReadOnly Pool2 As Object() = {"Team 2", 2, "Team 7", 2, "Team 5", 0, "Team 2", 3, "Team 2", 1, "Team 3", 1,
                                                 "Team 7", 4, "Team 5", 0, "Team 3", 2, "Team 7", 0, "Team 5", 0, "Team 3", 1}
    ' Both pools, the semi-finals (games 13 and 14) and the final: Team 3 beats Team 2.
    Private Shared ReadOnly All As Object() = Pool1.Concat(Pool2).Concat({"Team 6", 1, "Team 2", 3, "Team 3", 2, "Team 1", 1, "Team 2", 0, "Team 3", 4}).ToArray

    ''' <summary>Builder.cup, then "Double" from the division manager (Bracket, 6 teams, double elimination, no time).</summary>
    Private Shared Function doubleCup() As Division
        Builder.cup()
        Dim lDouble As Action(Of Form) = Builder.wizard("Double", "BracketRadioBt", 6, "NoneRB")
        Builder.newDivision(Sub(f)
                                If TypeOf f Is BracketSetup Then CType(f, BracketSetup).DoubleEliminationRB.Checked = True
                                lDouble(f)
                            End Sub)
        Return [Global].ivTournament.getDivisions()(2)
    End Function

    ''' <summary>Closes the controller, which would otherwise break the runner's finalization.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        [Global].AppController.unloadTournament(False)
    End Sub

    ''' <summary>Division manager > Go To Tournament Controller.</summary>
    Private Shared Function controller() As TournamentController
        Builder.divisionManager().DoneButton.PerformClick()
        Return [Global].AppController.getMom().MdiChildren.OfType(Of TournamentController)().Single()
    End Function

    ''' <summary>
    ''' Enters the results of pResults (team, score, team, score, ...) as a user does: the game's
    ''' round and game in the lists, both scores, the result radio button, then Submit.
    ''' </summary>
    Private Shared Sub play(ByVal tc As TournamentController, ByVal ParamArray pResults() As Object)
        Dim lDiv As Division = [Global].ivTournament.getDivisions()(tc.DivisionList.SelectedIndex)
        Dim lGames As RoundGamesCollection = lDiv.GameGetter.getAllRoundGames()
        For i As Integer = 0 To pResults.Length - 1 Step 4
            Dim lGame As Game = Nothing, lRound As Short
            For r As Short = 1 To lGames.getHighestRound
                For Each g As Game In lGames.getAllGames(r)
                    Dim lNames As String = teamName(g.getHomeTeam) & "|" & teamName(g.getAwayTeam)
                    If lGame Is Nothing AndAlso g.getGameState = GAME_STATE.UNPLAYED AndAlso
                       (lNames = pResults(i) & "|" & pResults(i + 2) Or lNames = pResults(i + 2) & "|" & pResults(i)) Then
                        lGame = g
                        lRound = r
                    End If
                Next
            Next
            Dim lHome As Integer = If(teamName(lGame.getHomeTeam) = pResults(i), i + 1, i + 3)
            Dim lAway As Integer = If(lHome = i + 1, i + 3, i + 1)
            tc.RoundList.SelectedIndex = lRound - 1
            tc.GameList.SelectedIndex = tc.GameList.Items.IndexOf("Game " & lGame.getID)
            Builder.submit(tc, pResults(lHome), pResults(lAway))
        Next
    End Sub

    ''' <summary>The controller's ranking list as "seed team" lines.</summary>
    Private Shared Function rankList(ByVal tc As TournamentController) As String
        Return String.Join(", ", tc.PoolRankList.Items.Cast(Of ListViewItem).Select(Function(r) r.Text & " " & r.SubItems(2).Text))
    End Function

    Private Shared Function teamName(ByVal pTeam As Team) As String
        Return If(pTeam Is Nothing, "-", pTeam.Name)
    End Function

    Private Shared Function node(ByVal pDiv As Division, ByVal pGameId As Short) As BracketNode
        Return pDiv.getBracket.getNodes.Cast(Of BracketNode).Single(Function(n) n.getGame.getID = pGameId)
    End Function

    Private Shared Function teams(ByVal pNode As BracketNode) As String
        Return teamName(pNode.getTopTeam) & " v " & teamName(pNode.getBottomTeam)
    End Function

    <Fact>
    Public Sub SubmitRecordsTheScoresAndResult()
        Builder.cup()
        Dim tc As TournamentController = controller()
        play(tc, "Team 1", 8, "Team 8", 0)
        Dim lRow As ListViewItem = tc.PoolGamesList.Items.Cast(Of ListViewItem).Single(Function(r) r.Text = "1")
        Assert.Equal({"1", "Team 1", "Team 8", "8 - 0", "Home Win"}, {lRow.Text, lRow.SubItems(5).Text, lRow.SubItems(6).Text, lRow.SubItems(7).Text, lRow.SubItems(8).Text})
        Assert.False(tc.SubmitButton.Enabled)
        Assert.True([Global].ivTournament.isDirty)
    End Sub

    ''' <summary>
    ''' Numbers typed into the boxes count when the button is clicked: the team count on the first
    ''' page, the points on the pool page (a win typed as 12 is held to the box's 9), the scores.
    ''' </summary>
    <Fact>
    Public Sub TypedNumbersCountWhenTheButtonIsClicked()
        Builder.newTournament("Cup")
        Dim lPage As Action(Of Form) = Builder.wizard("Typed", "PoolOnlyRB", 6, "NoneRB")
        Dim lDiv As Division = Builder.newDivision(Sub(f)
                                                       If TypeOf f Is PoolSetup Then
                                                           Dim p As PoolSetup = f
                                                           p.WinPointsUpDown.Text = "12"
                                                           p.LossPointsUpDown.Text = "1"
                                                       End If
                                                       lPage(f)
                                                   End Sub)
        Assert.Equal(6, lDiv.getTeamCollection.Count)
        Dim tc As TournamentController = controller()
        Builder.submit(tc, 3, 1)
        Dim lRow As ListViewItem = tc.PoolGamesList.Items.Cast(Of ListViewItem).Single(Function(r) r.Text = "1")
        Assert.Equal("3 - 1", lRow.SubItems(7).Text)
        Dim lPoints = Function(t As String) tc.PoolRankList.Items.Cast(Of ListViewItem).Single(Function(r) r.SubItems(2).Text = t).SubItems(4).Text
        Assert.Equal({"9", "1"}, {lPoints(lRow.SubItems(5).Text), lPoints(lRow.SubItems(6).Text)})
        ' The next game shows its own scores, not the ones typed for this one.
        tc.GameList.SelectedIndex = 1
        Assert.Equal({"0", "0"}, {tc.HomeScoreBox.Text, tc.AwayScoreBox.Text})
    End Sub

    ''' <summary>The final before its semi-finals: no result can be given to "[Winner of #13]".</summary>
    <Fact>
    Public Sub AGameWhoseTeamsAreNotKnownIsLocked()
        Builder.cup()
        Dim tc As TournamentController = controller()
        play(tc, Pool1.Concat(Pool2).ToArray)
        tc.RoundList.SelectedIndex = 2
        Assert.Equal("Game 15", tc.GameList.Text)
        Assert.True(tc.Unplayed_RB.Checked)
        Assert.False(tc.HomeWin_RB.Enabled Or tc.AwayWin_RB.Enabled Or tc.HomeScoreBox.Enabled Or tc.AwayScoreBox.Enabled)
    End Sub

    <Fact>
    Public Sub PoolsRankByPointsThenHeadToHeadAndFillTheBracketWhenFinished()
        Dim lDiv As Division = Builder.cup().getDivisions()(0)
        Dim tc As TournamentController = controller()
        play(tc, Pool1.Take(20).ToArray)
        Assert.Equal("- v -", teams(node(lDiv, 13)))
        play(tc, Pool1.Skip(20).ToArray)
        Assert.Equal("Team 6 v -", teams(node(lDiv, 13)))
        Assert.Equal("- v Team 1", teams(node(lDiv, 14)))
        play(tc, Pool2)
        Assert.Equal("1 Team 6, 2 Team 3, 3 Team 1, 4 Team 2, out Team 7, out Team 4, out Team 8, out Team 5", rankList(tc))
        Assert.Equal("Team 6 v Team 2", teams(node(lDiv, 13)))
        Assert.Equal("Team 3 v Team 1", teams(node(lDiv, 14)))
    End Sub

    <Fact>
    Public Sub BracketWinnersAreCarriedToTheFinalAndDrawn()
        Dim lDiv As Division = Builder.cup().getDivisions()(0)
        Dim tc As TournamentController = controller()
        play(tc, All.Take(All.Length - 4).ToArray)
        Assert.Equal("Team 2 v Team 3", teams(node(lDiv, 15)))
        ' Round 3 is chosen in the list while a pool round is shown.
        tc.RoundList.SelectedIndex = 0
        tc.RoundList.SelectedIndex = 2
        Assert.Equal("Game 15", tc.GameList.Text)
        play(tc, All.Skip(All.Length - 4).ToArray)
        Assert.True(node(lDiv, 15).isBottomWinner)
        Assert.True(tc.BracketDisplayPanel.Visible)
        Assert.Equal(New Size(482, 416), tc.BracketImage.Image.Size)
        tc.ZoomUpDown.Value = 50
        tc.ZoomButton.PerformClick()
        Assert.Equal(New Size(241, 208), tc.BracketImage.Image.Size)
    End Sub

    <Fact>
    Public Sub DoubleEliminationMovesLosersDownAndByesOnByThemselves()
        Dim lDiv As Division = doubleCup()
        Dim tc As TournamentController = controller()
        tc.DivisionList.SelectedIndex = 2
        Dim lLevel = Function(r As Short, l As Short) lDiv.getBracket.getNodes(r, l).Cast(Of BracketNode).Select(AddressOf teams).ToArray
        Assert.Equal({"Team 1 v -", "- v Team 2"}, lLevel(2, 1))
        play(tc, "Team 5", 3, "Team 4", 1, "Team 3", 0, "Team 6", 2)
        Assert.Equal({"Team 1 v Team 5", "Team 6 v Team 2"}, lLevel(2, 1))
        Assert.Equal({"- v Team 4", "Team 3 v -"}, lLevel(3, 2))
        play(tc, "Team 1", 5, "Team 5", 0, "Team 6", 1, "Team 2", 4, "Team 6", 0, "Team 4", 1, "Team 3", 2, "Team 5", 0,
             "Team 1", 1, "Team 2", 2, "Team 4", 0, "Team 3", 3, "Team 1", 6, "Team 3", 5, "Team 2", 2, "Team 1", 3)
        ' Team 2's first loss, in the final, calls for the game "if necessary".
        Dim lLast As BracketNode = lDiv.getBracket.getWinningNode
        Assert.Equal("Team 1 v Team 2", teams(lLast))
        play(tc, "Team 1", 4, "Team 2", 1)
        Assert.True(lLast.isTopWinner)
    End Sub

    <Fact>
    Public Sub ViewPoolAndBracketShowsThePoolGamesAndTheBracket()
        Builder.cup()
        Dim lShown As String = ""
        Builder.divisionManager().DivisionList.Items(0).Selected = True
        Using New DialogScript(Sub(f)
                                   Dim v As BracketViewer = f
                                   v.BracketDisplayRB.Checked = True
                                   lShown = v.PoolGamesList.Items.Count & " " & v.BracketDisplayPanel.Visible & " " & v.BracketImage.Image.Width
                                   v.Close()
                               End Sub)
            Builder.divisionManager().BracketViewButton.PerformClick()
        End Using
        Assert.Equal("12 True 482", lShown)
    End Sub

    ''' <summary>A step that clicks Save in the save-file dialog.</summary>
    Private Shared Sub save(ByVal f As Form)
        Dim lAll As Func(Of Control, IEnumerable(Of Control)) = Function(c) c.Controls.Cast(Of Control).SelectMany(Function(x) lAll(x).Concat({x}))
        lAll(f).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
    End Sub

    <Fact>
    Public Sub ImageExportWritesTheBracketPicture()
        Builder.cup()
        play(controller(), All)
        Dim lFile As String = tempFile("bracket.png")
        Dim lExport As New ExportImage
        Using New DialogScript(Sub(f)
                                   lExport.ImageTypeList.SelectedItem = "PNG"
                                   lExport.SaveFileDialog1.FileName = lFile
                                   f.BeginInvoke(New Action(AddressOf lExport.ExportButton.PerformClick))
                               End Sub, AddressOf save)
            lExport.ShowDialog()
        End Using
        Using lImage As New Bitmap(lFile)
            Assert.Equal(New Size(482, 416), lImage.Size)
            Assert.Equal(Color.White.ToArgb, lImage.GetPixel(0, 0).ToArgb)
            Assert.Equal(Color.Black.ToArgb, lImage.GetPixel(166, 120).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub HtmlExportWritesTheBracketPoolGamesAndRankings()
        Builder.cup()
        play(controller(), All)
        Dim lDir As String = Path.GetDirectoryName(tempFile("x"))
        For Each lKind In {"BracketRadioButton", "PoolRadioButton", "PoolRankRadioButton"}
            Dim lExport As New ExportHTML
            Using New DialogScript(Sub(f)
                                       CType(f.Controls.Find(lKind, True)(0), RadioButton).Checked = True
                                       lExport.SaveFileDialog1.InitialDirectory = lDir
                                       f.BeginInvoke(New Action(AddressOf lExport.ExportButton.PerformClick))
                                   End Sub, AddressOf save)
                lExport.ShowDialog()
            End Using
        Next
        Dim lRead = Function(n As String) File.ReadAllText(Path.Combine(lDir, "Pools_" & n & ".html"))
        Assert.Matches("Team 2</FONT></TD><TD ALIGN=RIGHT> 0<BR>.*<B> Team 3 </B></FONT></TD><TD ALIGN=RIGHT> 4<BR>", lRead("bracket"))
        Assert.Matches("Team 1</TD>.*Team 8</TD>.*8 - 0.*Home Win", lRead("pool"))
        Assert.Matches("1st.*Team 6.*2-1-0.*2nd.*Team 3.*2-0-1.*3rd.*Team 1.*4th.*Team 2.*---", lRead("rank"))
        ' A pool choice is unchecked when a division without pools is picked, so Export asks for a
        ' type (the program's message) instead of a file.
        Dim lOther As New ExportHTML
        Dim lScript As New DialogScript(Sub(f)
                                            lOther.PoolRadioButton.Checked = True
                                            lOther.DivList.SelectedIndex = 1
                                            f.BeginInvoke(New Action(Sub()
                                                                         lOther.ExportButton.PerformClick()
                                                                         lOther.Close()
                                                                     End Sub))
                                        End Sub)
        Using lScript
            lOther.ShowDialog()
        End Using
        Assert.Equal("MessageBoxForm: Tournament | OK", lScript.Shown.Last())
    End Sub

    ''' <summary>
    ''' Prints pages of the bracket onto a page-sized picture (this machine has no printer, which
    ''' Print and its preview need): the pages printed, each one's picture.
    ''' </summary>
    Private Class PagePrinter
        Inherits BracketPrintDocument
        Public Pages As New List(Of Bitmap)

        Public Sub New(ByVal pDivision As Division)
            MyBase.New(pDivision)
        End Sub

        Public Sub printAll()
            Dim e As Printing.PrintPageEventArgs
            Do
                Pages.Add(New Bitmap(400, 500))
                e = New Printing.PrintPageEventArgs(Graphics.FromImage(Pages.Last), New Rectangle(50, 50, 300, 400), New Rectangle(0, 0, 400, 500), Nothing)
                OnPrintPage(e)
            Loop While e.HasMorePages
        End Sub
    End Class

    <Fact>
    Public Sub PrintBracketFitsOnePageOrTilesItAtItsScale()
        Dim lPrint As New PagePrinter(Builder.cup().getDivisions()(0)) With {.isSinglePage = True}
        lPrint.printAll()
        Assert.Single(lPrint.Pages)
        ' The 482 x 416 picture shrunk into the 300 x 400 margins: game 13's line near x = 50 + 103.
        Assert.InRange(Enumerable.Range(148, 10).Min(Function(x) lPrint.Pages(0).GetPixel(x, 165).R), 0, 127)
        lPrint = New PagePrinter([Global].ivTournament.getDivisions()(0)) With {.printScale = 100}
        lPrint.printAll()
        Assert.Equal(4, lPrint.Pages.Count)
        Assert.Equal(Color.Black.ToArgb, lPrint.Pages(0).GetPixel(50 + 166, 50 + 120).ToArgb)
    End Sub

    ''' <summary>
    ''' Sets pResults (home, score, away, score, ...) on the games of pool pPool and gives its teams
    ''' in rank order (four from each pool seeded, so every rank shows).
    ''' </summary>
    Private Shared Function ranks(ByVal pDiv As Division, ByVal pPool As Short, ByVal ParamArray pResults() As Object) As String
        For i As Integer = 0 To pResults.Length - 1 Step 4
            For Each g As Game In pDiv.getPoolManager.getPool(pPool).getRoundGamesCollection.getAllGames(1)
                If teamName(g.getHomeTeam) = pResults(i) And teamName(g.getAwayTeam) = pResults(i + 2) Then
                    g.setHomeScore(pResults(i + 1))
                    g.setAwayScore(pResults(i + 3))
                    g.setGameState(If(pResults(i + 1) > pResults(i + 3), GAME_STATE.HOME_WIN, If(pResults(i + 1) < pResults(i + 3), GAME_STATE.AWAY_WIN, GAME_STATE.TIE)))
                End If
            Next
        Next
        pDiv.getPoolManager.getPoolSettings.setNumberOfPoolWinners(4)
        Return String.Join(", ", pDiv.getPoolManager.getPoolSeedResults.Cast(Of PoolSeedResult).Where(Function(r) r.FromPool.ID = pPool).OrderBy(Function(r) r.BracketSeed).Select(Function(r) r.Team.Name))
    End Function

    <Fact>
    Public Sub TieBreakerDecidesWhenPointsAndHeadToHeadAreLevel()
        Dim lDiv As Division = Builder.cup().getDivisions()(0)
        ' Team 1 and Team 6 tie each other and have 7 points each; Team 1 scored 10 and allowed 6,
        ' Team 6 scored 3 and allowed 1.
        Dim lTied As Object() = {"Team 1", 5, "Team 8", 3, "Team 6", 1, "Team 1", 1, "Team 1", 4, "Team 4", 2,
                                 "Team 8", 0, "Team 6", 1, "Team 4", 1, "Team 8", 0, "Team 6", 1, "Team 4", 0}
        Assert.Equal("Team 1, Team 6, Team 4, Team 8", ranks(lDiv, 1, lTied))
        lDiv.getPoolManager.getPoolSettings.setTieBreakerStyle(TIEBREAKER_TYPE.LEAST_POINTS_AGAINST)
        Assert.Equal("Team 6, Team 1, Team 4, Team 8", ranks(lDiv, 1))
        ' Team 1, 6 and 8 each beat one of the others (6 points, one head-to-head win each): most
        ' points for, then fewest against (Team 6 and Team 8 both scored 2).
        lDiv.getPoolManager.getPoolSettings.setTieBreakerStyle(TIEBREAKER_TYPE.MOST_POINTS_FOR)
        Assert.Equal("Team 1, Team 6, Team 8, Team 4", ranks(lDiv, 1, "Team 1", 8, "Team 8", 0, "Team 6", 1, "Team 1", 0, "Team 1", 5, "Team 4", 0,
                                                            "Team 8", 1, "Team 6", 0, "Team 4", 0, "Team 8", 1, "Team 6", 1, "Team 4", 0))
    End Sub

    <Fact>
    Public Sub PointsForWinLossAndTieComeFromThePoolSettings()
        Dim lDiv As Division = Builder.cup().getDivisions()(0)
        Assert.Equal("Team 3, Team 2, Team 7, Team 5", ranks(lDiv, 2, Pool2))
        ' With a tie worth a win, Team 2 (1-0-2) draws level with Team 3 (2-0-1) and scored more.
        lDiv.getPoolManager.getPoolSettings.PointsForTie = 3
        Assert.Equal("Team 2, Team 3, Team 7, Team 5", ranks(lDiv, 2))
        ' Three losses worth 3 each put Team 5 on top; Team 3 beat Team 7, both on 7 points.
        lDiv.getPoolManager.getPoolSettings.PointsForTie = 1
        lDiv.getPoolManager.getPoolSettings.PointsForLoss = 3
        Assert.Equal("Team 5, Team 3, Team 7, Team 2", ranks(lDiv, 2))
    End Sub
End Class

Public Class TournamentController
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Holds the divisions in the same order their names were added to DivisionList. A VB Collection
   ''' is 1-based, so list index n maps to item n + 1.
   ''' </summary>
   Private ivDivRef As Collection
   ''' <summary>
   ''' The division being shown. It is Nothing until the first DivisionList selection, and
   ''' updateDisplayPanel does nothing while it is Nothing.
   ''' </summary>
   Private ivCurrDiv As Division
   ''' <summary>
   ''' 1-based round number taken from RoundList.SelectedIndex + 1. Rounds up to the pool settings'
   ''' number of rounds count as pool rounds; later ones count as bracket rounds.
   ''' </summary>
   Private ivCurrRound As Short
   ''' <summary>
   ''' All round games of the current division, replaced on every division change. It supplies the
   ''' round count and each round's games for the lists.
   ''' </summary>
   Private ivCurrGames As RoundGamesCollection
   ''' <summary>
   ''' Games parallel to the GameList entries and rebuilt with them by fillGameList. GameList index
   ''' 0 maps to ivGameRef.Item(1), because the Collection is 1-based.
   ''' </summary>
   Private ivGameRef As Collection
   ''' <summary>
   ''' Every zoom rescales from this unscaled drawing rather than from the last scaled bitmap, so
   ''' zoom factors never compound.
   ''' </summary>
   Private ivImageCache As Image 'cache the original sized drawn image
   'ivZoomFactor is the ratio of the bracket image to the "actual" size
   Private ivZoomFactor As Double = 1
   'these fields hold the initial locations of the home team name,
   'score box and win radio button (top), and of the away team
   'name, score box and win radio button (bottom)
   Private TOP_SCORE_POINT As Point
   Private TOP_NAME_POINT As Point
   Private TOP_WIN_RB_POINT As Point
   Private BOTTOM_SCORE_POINT As Point
   Private BOTTOM_NAME_POINT As Point
   Private BOTTON_WIN_RB_POINT As Point

   ''' <summary>
   ''' InitializeComponent must run before Load, because Load reads the designer locations of the
   ''' score controls.
   ''' </summary>
   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call

   End Sub

   ''' <summary>
   ''' The locations must be captured before fillDivListBox. Selecting the first division cascades
   ''' through the round list into GameList_SelectedIndexChanged, which moves these very controls.
   ''' </summary>
   Private Sub TournamentController_Load(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles MyBase.Load
      'cache these values for drawing appearance later
      AppController.getMom.Cursor = Cursors.WaitCursor
      TOP_SCORE_POINT = Me.HomeScoreBox.Location
      TOP_NAME_POINT = Me.HomeNameLabel.Location
      TOP_WIN_RB_POINT = Me.HomeWin_RB.Location
      BOTTOM_SCORE_POINT = Me.AwayScoreBox.Location
      BOTTOM_NAME_POINT = Me.AwayNameLabel.Location
      BOTTON_WIN_RB_POINT = Me.AwayWin_RB.Location
      ' The designer already sets these values. If the factory values differ, ValueChanged fires
      ' and calls updateDisplayPanel, which returns at once because ivCurrDiv is still Nothing.
      TeamFontUpDown.Value = BracketImageFactory.TEAM_FONT_SIZE
      DetailUpDown.Value = BracketImageFactory.DETAIL_FONT_SIZE
      fillDivListBox()
      AppController.getMom.Cursor = Cursors.Default
      ' ZoomButton shows only an image and no text, so the tooltip gives it a description.
      Dim toolTip1 As New ToolTip
      toolTip1.SetToolTip(ZoomButton, "Magnify")
   End Sub

   'populates the division list box
   Private Sub fillDivListBox()
      ' The division names and the Division objects are added in the same loop, so each list index
      ' and its collection item (index + 1) stay aligned.
      ivDivRef = New Collection
      Dim lDiv As Division
      For Each lDiv In ivTournament.getDivisions
         DivisionList.Items.Add(lDiv.Name)
         ivDivRef.Add(lDiv)
      Next
      ' Selecting index 0 starts the chain: division change, then round 1, then the first game of
      ' round 1. On an empty list this assignment throws ArgumentOutOfRangeException.
      DivisionList.SelectedIndex = 0
   End Sub

   Private Sub fillRoundListBox()
      ' Clearing resets SelectedIndex to -1, so the assignment of 0 below always fires
      ' RoundList_SelectedIndexChanged. Example: a highest round of 4 lists "Round 1" to "Round
      ' 4", and index 2 becomes round 3.
      RoundList.Items.Clear()
      Dim lRoundNum As Short
      For lRoundNum = 1 To ivCurrGames.getHighestRound
         RoundList.Items.Add(("Round " & CStr(lRoundNum)))
      Next lRoundNum
      RoundList.SelectedIndex = 0
   End Sub

   Private Sub fillGameList()
      ivGameRef = New Collection
      'need to add items for POOL and BRACKET games
      GameList.Items.Clear()
      Dim lGame As Game
      ' Games are appended pool first, then winners bracket, then consolation bracket, with true
      ' BYE games left out of both lists. A GameList index is therefore not a game's position
      ' within its round.
      For Each lGame In ivCurrGames.getRoundGames(ivCurrRound, ROUND_TYPE.POOL)
         If Not UtilityFunctions.isTrueBYEGame(ivCurrDiv, lGame) Then
            Me.GameList.Items.Add(("Game " & CStr(lGame.getID)))
            ivGameRef.Add(lGame)
         End If
      Next
      For Each lGame In ivCurrGames.getRoundGames(ivCurrRound, ROUND_TYPE.WINNERS_BRACKET)
         If Not UtilityFunctions.isTrueBYEGame(ivCurrDiv, lGame) Then
            Me.GameList.Items.Add(("Game " & CStr(lGame.getID)))
            ivGameRef.Add(lGame)
         End If
      Next
      For Each lGame In ivCurrGames.getRoundGames(ivCurrRound, ROUND_TYPE.CONSOLATION_BRACKET)
         If Not UtilityFunctions.isTrueBYEGame(ivCurrDiv, lGame) Then
            Me.GameList.Items.Add(("Game " & CStr(lGame.getID)))
            ivGameRef.Add(lGame)
         End If
      Next
      ' Selecting the first game fires GameList_SelectedIndexChanged, which loads that game's
      ' teams, scores and result into the entry panel.
      Me.GameList.SelectedIndex = 0
   End Sub

   'this routine will set the list of rounds 
   'for a selected division, and uses the GameGetter object
   'of the selected division to retrieve all its games,
   'and then will drill down to obtain the proper list view items
   Private Sub DivisionList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DivisionList.SelectedIndexChanged
      ' The + 1 converts the 0-based combo index to the 1-based Collection index.
      ivCurrDiv = CType(ivDivRef.Item(Me.DivisionList.SelectedIndex + 1), Division)
      Me.DivisionLabel.Text = ivCurrDiv.Name
      'set GameGetter with current Games object
      ivCurrGames = ivCurrDiv.GameGetter.getAllRoundGames()
      Me.fillRoundListBox()
      ' For a pool division, the pool panel resets to the games view. updateDisplayPanel then runs
      ' after the cascade has already set ivCurrRound to 1.
      If ivCurrDiv.hasPools Then
         Me.PoolDisplayChoice.SelectedIndex = 0
      End If
      updateDisplayPanel()
   End Sub

   'when a new Round is chosen, need to set the game list for that round
   Private Sub RoundList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoundList.SelectedIndexChanged
      'if the division has a pool AND bracket, then we need to "split" that into a PoolPlay / Bracket
      'Display selection
      ivCurrRound = CShort(Me.RoundList.SelectedIndex + 1)
      ' Example with 3 pool rounds: round 2 shows pool play with ties allowed, and round 4 shows
      ' the bracket with ties disabled. Checking a radio button fires its CheckedChanged handler
      ' before fillGameList below runs.
      If ivCurrDiv.hasPools Then
         'find out if the round we are asking for is part of the pool rounds, or the bracket
         If ivCurrRound <= ivCurrDiv.getPoolManager.getPoolSettings.getNumberOfRounds Then
            'then we are in a pool round
            Me.PoolDisplayRB.Checked = True
            Me.Tie_RB.Enabled = True
         Else
            'we are in a bracket round
            Me.BracketDisplayRB.Checked = True
            Me.Tie_RB.Enabled = False
         End If
      Else 'no pool play
         Me.BracketDisplayRB.Checked = True
         Me.Tie_RB.Enabled = False
      End If
      Me.fillGameList()
   End Sub

   'as the user selects a different display (Games or Rankings), update the display
   Private Sub PoolDisplayChoice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PoolDisplayChoice.SelectedIndexChanged
      ' Index 0 is "Pool Games" and index 1 is "Pool Rankings". Both lists sit at the same spot in
      ' the panel, so exactly one is shown.
      If Me.PoolDisplayChoice.SelectedIndex = 0 Then
         Me.PoolGamesList.Visible = True
         Me.PoolRankList.Visible = False
      Else : Me.PoolGamesList.Visible = False
         Me.PoolRankList.Visible = True
      End If
   End Sub

   'as the user changes the display they want to view, update it
   Private Sub PoolDisplayRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PoolDisplayRB.CheckedChanged
      ' Zoom and font controls act only on the bracket picture, so they are hidden in pool view.
      ' BracketDisplayPanel itself is shown or hidden by the bracket radio's handler, since the
      ' two radios toggle together.
      If Me.PoolDisplayRB.Checked Then
         Me.PoolDisplayPanel.Visible = True
         Me.BracketDisplayPanel.Visible = False
         Me.ZoomUpDown.Visible = False
         Me.ZoomButton.Visible = False
         Me.TeamFontUpDown.Visible = False
         Me.TeamFontSizeLabel.Visible = False
         Me.DetailUpDown.Visible = False
         Me.DetailFontLabel.Visible = False
      Else
         Me.PoolDisplayPanel.Visible = False
         Me.ZoomUpDown.Visible = True
         Me.ZoomButton.Visible = True
         Me.TeamFontUpDown.Visible = True
         Me.TeamFontSizeLabel.Visible = True
         Me.DetailUpDown.Visible = True
         Me.DetailFontLabel.Visible = True
      End If
   End Sub

   Private Sub BracketDisplayRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BracketDisplayRB.CheckedChanged
      'if bracket is the selected display, show it
      If Me.BracketDisplayRB.Checked Then
         Me.BracketDisplayPanel.Visible = True
         Me.PoolDisplayPanel.Visible = False
         'if a pool round is shown, set the round list to the division's first bracket round
         'thus resetting the game list
         If ivCurrRound < ivCurrDiv.getBracket.getFirstRoundNumber Then
            Me.RoundList.SelectedIndex = ivCurrDiv.getBracket.getFirstRoundNumber - 1
         End If
      Else
         ' Leaving bracket view jumps back to round 1, which is a pool round whenever the division
         ' has pools.
         Me.BracketDisplayPanel.Visible = False
         'if we aren't showing the bracket, show round 1
         Me.RoundList.SelectedIndex = 0
      End If
   End Sub

   ''' <summary>
   ''' Lists the pool games of every round, not only the selected one, each round sorted by date.
   ''' Subitems must be added in column order: Game #, Date &amp; Time, Location, Pool, Round, Home,
   ''' Away, Score, Status.
   ''' </summary>
   Private Sub fillPoolGamesList()
      Me.PoolGamesList.Items.Clear()
      Dim lGame As Game
      Dim lLVItem As PoolListItem
      Dim lPool As Pool
      Dim lGames As RoundGames
      Dim lRound As Short
      For lRound = 1 To ivCurrGames.getHighestRound
         lGames = ivCurrGames.getRoundGames(lRound, ROUND_TYPE.POOL)
         lGames.sortByDate()
         For Each lGame In lGames
            lLVItem = New PoolListItem(CStr(lGame.getID))
            ' An unscheduled game still gets two subitems, so the pool name lands in the Pool
            ' column. True BYE games show dashes; other unscheduled games show blanks.
            If lGame.isScheduled Then
               ' The "g" format gives the general short date and short time in the current
               ' culture.
               lLVItem.SubItems.Add(Format(lGame.getTimeSlot.getTime, "g"))
               lLVItem.SubItems.Add(lGame.getTimeSlot.getField.Name)
            Else
               'add a blank so that the item gets rights..
               If UtilityFunctions.isTrueBYEGame(ivCurrDiv, lGame) Then
                  lLVItem.SubItems.Add("-----------------")
                  lLVItem.SubItems.Add("-----------------")
               Else : lLVItem.SubItems.Add("")
                  lLVItem.SubItems.Add("")
               End If
            End If
            ' The Pool column comes from the pool manager's lookup for the game. The Round column
            ' is the loop's round, not a value read from the game.
            lPool = ivCurrDiv.getPoolManager.getPool(lGame)
            lLVItem.SubItems.Add(lPool.Name)
            lLVItem.SubItems.Add(CStr(lRound))
            lLVItem.SubItems.Add(lGame.getHomeTeam.Name)
            lLVItem.SubItems.Add(lGame.getAwayTeam.Name)
            lLVItem.SubItems.Add(CStr(lGame.getHomeScore) & " - " & CStr(lGame.getAwayScore))
            lLVItem.SubItems.Add(getGameStateString(lGame.getGameState))
            ' The stored game and round let PoolGamesList_SelectedIndexChanged jump straight to
            ' this game for result entry.
            lLVItem.setGame(lGame)
            lLVItem.setRound(lRound)
            Me.PoolGamesList.Items.Add(lLVItem)
         Next lGame
      Next lRound
   End Sub

   'updates the pool / bracket display box when selections change,
   'OR when a game result or team name has been changed
   Private Sub updateDisplayPanel()
      ' Events raised during Load and designer setup can arrive before any division is chosen.
      If ivCurrDiv IsNot Nothing Then
         AppController.mousePointerToHourGlass()
         'first, add data if pool play
         If ivCurrDiv.hasPools Then
            Me.PoolDisplayRB.Enabled = True
            'figure out if this is a pool play or bracket play round
            If ivCurrRound <= ivCurrDiv.getPoolManager.getPoolSettings.getNumberOfRounds Then
               Me.Tie_RB.Enabled = True
            Else
               Me.Tie_RB.Enabled = False
            End If
            Me.fillPoolGamesList()
            Me.fillPoolRankList()
         Else
            Me.PoolDisplayRB.Enabled = False
            Me.Tie_RB.Enabled = False
         End If
         'second, either draw the bracket if the option is selected
         If ivCurrDiv.hasBracket = False Then
            Me.BracketDisplayRB.Enabled = False
         Else
            Me.BracketDisplayRB.Enabled = True
         End If
         ' Drawing must come first, because setBracketPanelSize sizes the panel from the new
         ' image.
         drawDivisionBracket()
         setBracketPanelSize()
         AppController.mousePointerToNormal()
      End If ' do nothing when ivCurrDiv = Nothing
   End Sub

   'draws the bracket and pool rank for the current division
   Private Sub drawDivisionBracket()
      'currently we assume that the pool play is the only time when the 
      'bracket is not visible
      If ivCurrDiv.hasBracket Then
         ' The bracket is drawn at full size into the cache and then scaled by the current
         ' ivZoomFactor. A redraw after a submit or a font change therefore keeps the chosen zoom.
         Dim lOldCache As Image = ivImageCache
         ivImageCache = BracketImageFactory.drawBracket(ivCurrDiv)
         If lOldCache IsNot Nothing Then lOldCache.Dispose()
         setScaledCachedImage()
      Else
         ' Clearing the picture lets setBracketPanelSize fall back to the window size instead of
         ' an old image's size.
         ivImageCache = Nothing
         Me.BracketImage.Image = Nothing
      End If
   End Sub

   'called by drawDivisionBracket and ZoomButton_Click to set the picture box to the
   'cached image, scaled to the correct ivZoomFactor
   Private Sub setScaledCachedImage()
      'now scale the image according to the ivZoomFactor
      Dim lNewBmp As New Bitmap(CInt(ivImageCache.Width * ivZoomFactor), CInt(ivImageCache.Height * ivZoomFactor))
      ' assign a graphics object to the bitmap
      Dim lGraph As Graphics = Graphics.FromImage(lNewBmp)
      ' change the quality so you can see the handles when resized
      lGraph.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
      ' Requires ivImageCache to hold an image. Target size is CInt(width or height ×
      ' ivZoomFactor): 800×600 at 1.25 gives 1000×750, and 333 at 1.5 gives 499.5, which CInt
      ' rounds to the even 500.
      lGraph.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
      lGraph.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
      ' resize the image
      lGraph.DrawImage(ivImageCache, New Rectangle(0, 0, CInt(ivImageCache.Width * ivZoomFactor), _
                                             CInt(ivImageCache.Height * ivZoomFactor)), _
                                      0, 0, ivImageCache.Width, ivImageCache.Height, GraphicsUnit.Pixel)
      lGraph.Dispose()
      ' set the first dimension of the PictureBox to the (new) PictureBox image size
      Me.BracketImage.Width = lNewBmp.Width
      ' Sizing the PictureBox to the scaled bitmap lets the AutoScroll BracketDisplayPanel scroll
      ' across the whole picture.
      Me.BracketImage.Height = lNewBmp.Height
      ' assign the new image to the PictureBox image
      Dim lOldImage As Image = BracketImage.Image
      BracketImage.Image = lNewBmp
      If lOldImage IsNot Nothing Then lOldImage.Dispose()
   End Sub

   ''' <summary>
   ''' One row per pool seed result. The designer sets Ascending sorting, which compares the Rank
   ''' text as strings, so "10" sorts before "2" and "out" sorts after all numbers.
   ''' </summary>
   Private Sub fillPoolRankList()
      Me.PoolRankList.Items.Clear()
      Dim lListItem As ListViewItem
      Dim lSeedResult As PoolSeedResult
      For Each lSeedResult In ivCurrDiv.getPoolManager.getPoolSeedResults
         lListItem = New ListViewItem
         ' A seed of 0 or less means the team did not reach the bracket, so "out" is shown instead
         ' of a number.
         If lSeedResult.BracketSeed > 0 Then
            lListItem.Text = CStr(lSeedResult.BracketSeed)
         Else
            lListItem.Text = "out"
         End If
         lListItem.SubItems.Add(lSeedResult.FromPool.Name)
         lListItem.SubItems.Add(lSeedResult.Team.Name)
         ' Record shown as wins-losses-ties, e.g. 3-1-0.
         lListItem.SubItems.Add(CStr(lSeedResult.Wins) & "-" & _
                              CStr(lSeedResult.Losses) & "-" & _
                              CStr(lSeedResult.Ties))
         lListItem.SubItems.Add(CStr(lSeedResult.RankingPoints))
         ' The H2H column shows how many keys Head2Head holds, a count of entries rather than a
         ' score.
         lListItem.SubItems.Add(CStr(lSeedResult.Head2Head.Keys.Count))
         lListItem.SubItems.Add(CStr(lSeedResult.ScoredPoints))
         lListItem.SubItems.Add(CStr(lSeedResult.AllowedPoints))
         Me.PoolRankList.Items.Add(lListItem)
      Next
   End Sub

   'this routine executes when the Submit button is pressed 
   'to indicate that the game's win / tie result should be
   'changed to that indicated by the radio button, the game state is
   'changed to Complete.  Because the game is complete, the 
   'winner should be "promoted" the winner to his 
   'cell in the bracket (if there is one) and the "loser" should
   'be "promoted" to his cell (bye or otherwise).  All this work
   'is done by routine processGameUpdate, which takes care of figuring
   'out whether to place winner & loser or just winner in appropriate BracketNode
   '(if there is one).
   '
   'Note that if the game is within pool play, then it is possible that 
   'the game is the last uncompleted game when the user submits the result.
   'If the game is in pool play and all games of its pool are finished,
   'then the teams of that pool are promoted to the bracket.
   '
   Private Sub SubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click
      ' The + 1 maps the 0-based GameList index onto the 1-based ivGameRef.
      Dim lGame As Game = CType(ivGameRef.Item(Me.GameList.SelectedIndex + 1), Game)
      ' If no result radio is checked, the game state is left as it was, while the scores below
      ' are still written.
      If Me.AwayWin_RB.Checked Then
         lGame.setGameState(GAME_STATE.AWAY_WIN)
      ElseIf Me.HomeWin_RB.Checked Then
         lGame.setGameState(GAME_STATE.HOME_WIN)
      ElseIf Me.Tie_RB.Checked Then
         lGame.setGameState(GAME_STATE.TIE)
      ElseIf Me.Unplayed_RB.Checked Then
         lGame.setGameState(GAME_STATE.UNPLAYED)
      End If
      'set Home Score, Away Score
      lGame.setHomeScore(CShort(UtilityFunctions.getTypedValue(Me.HomeScoreBox)))
      lGame.setAwayScore(CShort(UtilityFunctions.getTypedValue(Me.AwayScoreBox)))
      'check to see if the game has a node in the bracket
      ' if game has not bracket node, we don't have to do anything
      If Me.ivCurrDiv.hasBracket Then
         Me.ivCurrDiv.getBracket.processGameUpdate(lGame)
      End If
      'if the round is a pool round, then 
      '  if all games complete, promote winners, need to process
      'game results 
      If ivCurrDiv.hasPools AndAlso _
         ivCurrRound <= ivCurrDiv.getPoolManager.getPoolSettings.getNumberOfRounds Then
         Dim lPool As Pool = ivCurrDiv.getPoolManager.getPool(lGame)
         ' This uses And rather than AndAlso, so allGamesFinished is evaluated even for a division
         ' with no bracket.
         If lPool.allGamesFinished And ivCurrDiv.hasBracket Then
            'if there is no bracket, this code does not "promote" pool play winners
            lPool.promoteTeamsToBracket()
         End If
      End If
      'if the game is advancing a team, promote them (and the byes) immediately
      If Me.ivCurrDiv.hasBracket Then
         ' Runs after both processGameUpdate and any pool promotion, so it sees teams placed by
         ' either one.
         ivCurrDiv.getBracket.promoteBYEs()
      End If
      'set the button to its "pause" after clicking 
      Me.SubmitButton.Enabled = False
      'indicate that changes have been made to data that may need to be saved
      ivTournament.setDirty(True)
      'need to update pool play pages AND/OR bracket
      'depending on what is being viewed
      updateDisplayPanel()
   End Sub

   'Game List (combo box) selection results in the tournament controller
   'displaying information for the selected game, which is then
   'updated by the user by clicking the home winner, away winner,
   'or tied radio buttons, and then submitting these results to the 
   'underlying game object
   Private Sub GameList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameList.SelectedIndexChanged
      ' The same 1-based lookup as SubmitButton_Click; this game drives everything shown in the
      ' entry panel.
      Dim iGame As Game = CType(ivGameRef.Item(Me.GameList.SelectedIndex + 1), Game)
      'set the ability to toggle the radio buttons on
      Me.AwayScoreBox.Enabled = True
      Me.HomeScoreBox.Enabled = True
      Me.AwayWin_RB.Enabled = True
      Me.HomeWin_RB.Enabled = True
      'tie is only enabled for pool play rounds
      If ivCurrDiv.hasPools Then
         'figure out if this is a pool play or bracket play round
         If ivCurrRound <= ivCurrDiv.getPoolManager.getPoolSettings.getNumberOfRounds Then
            Me.Tie_RB.Enabled = True
         Else
            Me.Tie_RB.Enabled = False
         End If
      Else
         Me.Tie_RB.Enabled = False
      End If
      ' Every input is enabled first; the game-state cases below disable them again where entry is
      ' not allowed.
      Me.Unplayed_RB.Enabled = True

      'move the controls - i.e. the scores which are most 
      'important to the game's results are displayed
      'at the top left corner of the screen - needed 
      'to do this because we don't know which team is 
      'winner  (this depends on the placeholder #s setup)
      Dim lHomeTeamAtTop As Boolean = True 'initialize to true
      ' Only a bracket node can put the home team at the bottom. Pool games, and games without a
      ' node, keep home on top.
      If ivCurrDiv.hasBracket Then
         Dim lNode As BracketNode = ivCurrDiv.getBracket.getNodeForGame(iGame)
         If lNode IsNot Nothing Then
            ' When the top bracket slot is the away team, the home and away control sets swap
            ' positions, so the on-screen order matches the drawn bracket.
            If lNode.isTopTeamAtHome Then
               lHomeTeamAtTop = True
            Else : lHomeTeamAtTop = False
            End If
         End If
      End If
      If lHomeTeamAtTop = True Then

         Me.HomeScoreBox.Location = Me.TOP_SCORE_POINT
         Me.HomeNameLabel.Location = Me.TOP_NAME_POINT
         Me.HomeWin_RB.Location = Me.TOP_WIN_RB_POINT
         'note if there is a bracket, check to see if the home team is the top team in the bracket
         Me.AwayScoreBox.Location = Me.BOTTOM_SCORE_POINT
         Me.AwayNameLabel.Location = Me.BOTTOM_NAME_POINT
         Me.AwayWin_RB.Location = Me.BOTTON_WIN_RB_POINT
      Else 'home team is bottom team
         Me.HomeScoreBox.Location = Me.BOTTOM_SCORE_POINT
         Me.HomeNameLabel.Location = Me.BOTTOM_NAME_POINT
         Me.HomeWin_RB.Location = Me.BOTTON_WIN_RB_POINT
         'note if there is a bracket, check to see if the home team is the top team in the bracket
         Me.AwayScoreBox.Location = Me.TOP_SCORE_POINT
         Me.AwayNameLabel.Location = Me.TOP_NAME_POINT
         Me.AwayWin_RB.Location = Me.TOP_WIN_RB_POINT
      End If
      ' Each Value and Checked assignment below can fire a handler that enables Submit.
      Me.HomeScoreBox.Value = iGame.getHomeScore
      Me.HomeNameLabel.Text = getHomeTeamString(ivCurrDiv, iGame)
      ' The win radios carry the team strings with " Win" appended; true BYE games overwrite them
      ' below without the suffix.
      Me.HomeWin_RB.Text = getHomeTeamString(ivCurrDiv, iGame) & " Win"
      Me.AwayScoreBox.Value = iGame.getAwayScore
      Me.AwayNameLabel.Text = getAwayTeamString(ivCurrDiv, iGame)
      Me.AwayWin_RB.Text = getAwayTeamString(ivCurrDiv, iGame) & " Win"
      Select Case iGame.getGameState
         Case GAME_STATE.AWAY_WIN
            Me.AwayWin_RB.Checked = True
         Case GAME_STATE.HOME_WIN
            Me.HomeWin_RB.Checked = True
         Case GAME_STATE.TIE
            Me.Tie_RB.Checked = True
         Case GAME_STATE.UNPLAYED, GAME_STATE.NO_GAME
            Me.Unplayed_RB.Checked = True
            'disable results portion if game cannot be played b/c one or
            'more of the participants is yet unknown
            If iGame.getAwayTeam Is Nothing Or iGame.getHomeTeam Is Nothing Then
               Me.AwayScoreBox.Enabled = False
               Me.HomeScoreBox.Enabled = False
               Me.AwayWin_RB.Enabled = False
               Me.HomeWin_RB.Enabled = False
               Me.Tie_RB.Enabled = False
               Me.Unplayed_RB.Enabled = False
            End If
         ' A true BYE shows both team strings and locks all inputs. Any other completed game is
         ' shown as Unplayed, also with every input locked.
         Case GAME_STATE.BYE 'this will happen when the game is a BYE game
            If UtilityFunctions.isTrueBYEGame(ivCurrDiv, iGame) Then
               Me.HomeWin_RB.Text = getHomeTeamString(ivCurrDiv, iGame)
               Me.AwayWin_RB.Text = getAwayTeamString(ivCurrDiv, iGame)
               Me.AwayScoreBox.Enabled = False
               Me.HomeScoreBox.Enabled = False
               Me.AwayWin_RB.Enabled = False
               Me.HomeWin_RB.Enabled = False
               Me.Tie_RB.Enabled = False
               Me.Unplayed_RB.Enabled = False
            Else : Me.Unplayed_RB.Checked = True
               Me.AwayScoreBox.Enabled = False
               Me.HomeScoreBox.Enabled = False
               Me.AwayWin_RB.Enabled = False
               Me.HomeWin_RB.Enabled = False
               Me.Tie_RB.Enabled = False
               Me.Unplayed_RB.Enabled = False
            End If
      End Select
      ' This must stay last, so the handlers fired by the assignments above cannot leave Submit
      ' enabled just from loading a game.
      Me.SubmitButton.Enabled = False
   End Sub

   'sub routines used to enable/disable the submit button during maintenance
   'in order to allow the disabled above
   Private Sub HomeScoreBox_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeScoreBox.Validated
      ' Validated also catches a score typed into the box and committed when focus leaves it, as
      ' well as arrow changes caught by ValueChanged.
      Me.SubmitButton.Enabled = True
   End Sub

   Private Sub HomeScoreBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeScoreBox.ValueChanged
      Me.SubmitButton.Enabled = True
   End Sub

   Private Sub AwayScoreBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AwayScoreBox.ValueChanged
      Me.SubmitButton.Enabled = True
   End Sub

   Private Sub AwayScoreBox_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AwayScoreBox.Validated
      Me.SubmitButton.Enabled = True
   End Sub

   Private Sub Unplayed_RB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Unplayed_RB.CheckedChanged
      ' Any change to the result radios re-enables Submit, including the change made when a game
      ' is loaded; GameList_SelectedIndexChanged then disables it again at its end.
      Me.SubmitButton.Enabled = True
   End Sub

   Private Sub HomeWin_RB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeWin_RB.CheckedChanged
      Me.SubmitButton.Enabled = True
   End Sub

   Private Sub AwayWin_RB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AwayWin_RB.CheckedChanged
      Me.SubmitButton.Enabled = True
   End Sub

   Private Sub Tie_RB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tie_RB.CheckedChanged
      Me.SubmitButton.Enabled = True
   End Sub

   ''' <summary>
   ''' Selecting the round first rebuilds GameList and ivGameRef for that round through
   ''' RoundList_SelectedIndexChanged. If that round was already selected, no event fires, and the
   ''' lists already belong to that round.
   ''' </summary>
   Private Sub enableGame(ByVal pGame As Game, ByVal pRound As Short)
      Me.RoundList.SelectedIndex = pRound - 1
      If pGame IsNot Nothing Then
         'find out which item in the combo box list is the game
         Dim i As Short
         Dim lFound As Boolean = False
         i = 0
         ' Linear search by game ID. Example: ivGameRef holds games 12, 15 and 18 and pGame has ID
         ' 15, so i stops at 1. A game left out of the list, such as a true BYE, is never found,
         ' and the first game stays selected.
         Do While i < Me.ivGameRef.Count And Not lFound
            Dim lGame As Game = CType(Me.ivGameRef.Item(i + 1), Game)
            If lGame.getID = pGame.getID Then
               lFound = True
            Else
               i = CShort(i + 1)
            End If
         Loop
         If lFound Then
            Me.GameList.SelectedIndex = i
         End If
      End If
   End Sub


   'get the round and game from the selected pool game list item,
   'and select that game for result entry
   Private Sub PoolGamesList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PoolGamesList.SelectedIndexChanged
      If PoolGamesList.SelectedItems.Count > 0 Then
         ' MultiSelect is off, so index 0 is the only selection. The cast holds because
         ' fillPoolGamesList adds only PoolListItem rows.
         Dim lPoolLVItem As PoolListItem = CType(PoolGamesList.Items(PoolGamesList.SelectedIndices(0)), PoolListItem)
         enableGame(lPoolLVItem.getGame, lPoolLVItem.getRound)
      End If
   End Sub

   'handle the resizing of the control to keep the scroll bars fitting properly...
   Private Sub TournamentController_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
      ' The pool panel is stretched to the form's outer height and width. The positive checks skip
      ' the assignment rather than set a negative size when the form shrinks past the panel.
      If (Me.Height - Me.PoolDisplayPanel.Top) > 0 Then
         Me.PoolDisplayPanel.Height = Me.Height - Me.PoolDisplayPanel.Top
      End If
      If Me.Width - Me.PoolDisplayPanel.Left > 0 Then
         Me.PoolDisplayPanel.Width = Me.Width - Me.PoolDisplayPanel.Left
      End If
      setBracketPanelSize()
   End Sub

   'the bracket panel becomes too big and almost runs off the bottom, even though there is no bracket image
   'therefore, we are examining the picturebox's image in order to set the 
   'bracket display panel dimensions
   Private Sub setBracketPanelSize()
      'sizing the BracketDisplayPanel from the application window alone had problems,
      'especially with tournaments that didn't have brackets; BracketDisplayPanel would get 
      'too big and run off the window.  Therefore the size of the image shown in
      'BracketImage is used whenever it fits in the window
      If (Me.Height - Me.BracketDisplayPanel.Top - UtilityFunctions.getScrollBarHeight * 2) > 0 Then
         ' Example with form height 600, panel top 72 and scroll bar height 17: the room is 600 −
         ' 72 − 34 = 494. A 300-pixel image gives a 317-pixel panel, while a 700-pixel image fills
         ' the 494.
         If Me.BracketImage.Image IsNot Nothing AndAlso Me.Height - Me.BracketDisplayPanel.Top - UtilityFunctions.getScrollBarHeight * 2 > Me.BracketImage.Image.Height Then
            'then set the height to the size of the bracketimage....
            Me.BracketDisplayPanel.Height = Me.BracketImage.Image.Height + UtilityFunctions.getScrollBarHeight
         Else : Me.BracketDisplayPanel.Height = Me.Height - Me.BracketDisplayPanel.Top - UtilityFunctions.getScrollBarHeight * 2
         End If
      End If
      ' Width works the same way with a half-scroll-bar margin. With form width 800, panel left
      ' 168 and bar width 17, the room is 623.5. A 500-wide image gives 534, and a wider image
      ' gives CInt(623.5) = 624.
      If Me.Width - Me.BracketDisplayPanel.Left - (UtilityFunctions.getScrollBarWidth / 2) > 0 Then
         If Me.BracketImage.Image IsNot Nothing AndAlso Me.Width - Me.BracketDisplayPanel.Left - UtilityFunctions.getScrollBarWidth / 2 > Me.BracketImage.Image.Width Then
            Me.BracketDisplayPanel.Width = Me.BracketImage.Image.Width + UtilityFunctions.getScrollBarWidth * 2
         Else : Me.BracketDisplayPanel.Width = CInt(Me.Width - Me.BracketDisplayPanel.Left - UtilityFunctions.getScrollBarWidth / 2)
         End If
      End If
   End Sub

   Private Sub PoolDisplayPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PoolDisplayPanel.Resize
      ' the extra scroll bar height keeps the lists' scroll bars 
      ' from running off the bottom of the panel
      If PoolDisplayPanel.Height - PoolGamesList.Top > 0 Then
         ' Each list takes the panel height below its top minus two scroll-bar heights, and the
         ' width minus half a scroll-bar width.
         PoolGamesList.Height = PoolDisplayPanel.Height - PoolGamesList.Top - getScrollBarHeight() * 2
      End If
      If PoolDisplayPanel.Width - PoolGamesList.Left > 0 Then
         PoolGamesList.Width = CInt(PoolDisplayPanel.Width - PoolGamesList.Left - getScrollBarWidth() / 2)
      End If
      If PoolDisplayPanel.Height - PoolRankList.Top > 0 Then
         PoolRankList.Height = PoolDisplayPanel.Height - PoolRankList.Top - getScrollBarHeight() * 2
      End If
      If PoolDisplayPanel.Width - PoolRankList.Left > 0 Then
         PoolRankList.Width = CInt(PoolDisplayPanel.Width - PoolRankList.Left - getScrollBarWidth() / 2)
      End If
   End Sub

   'rescales the cached bracket image to the zoom percentage (at most 150)
   Private Sub ZoomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomButton.Click
      AppController.getMom.Cursor = Cursors.WaitCursor
      ' The Text is read rather than Value, so a typed entry that has not yet been committed is
      ' used. Example: 125 gives an ivZoomFactor of 1.25, and anything above 150 is reset to 150
      ' first.
      If CDbl(ZoomUpDown.Text) > 150 Then
         ZoomUpDown.Text = CStr(150)
      End If
      ivZoomFactor = CShort(ZoomUpDown.Text) / 100
      ' Only the picture is rescaled here; the panel keeps its size and scrolls over a larger
      ' picture.
      setScaledCachedImage()
      AppController.getMom.Cursor = Cursors.Default
   End Sub

   ''' <summary>
   ''' Each header click installs a new comparer built from the clicked column's index, and
   ''' assigning it re-sorts the rows at once.
   ''' </summary>
   Private Sub PoolGamesList_ColumnClick(ByVal sender As System.Object, _
                     ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
                     Handles PoolGamesList.ColumnClick
      ' Set the ListViewItemSorter property to a new 
      ' ListViewItemComparer object. Setting this property 
      ' immediately sorts the ListView using the 
      ' ListViewItemComparer object.
      Me.PoolGamesList.ListViewItemSorter = New ListViewItemComparer(e.Column)
   End Sub

   'increase or decrease the fontsize and redraw according to current setting
   Private Sub TeamFontUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeamFontUpDown.ValueChanged
      ' The font sizes live in shared BracketImageFactory fields, so every later bracket drawing
      ' uses them, not only the current division. updateDisplayPanel redraws at the current zoom.
      BracketImageFactory.TEAM_FONT_SIZE = TeamFontUpDown.Value
      updateDisplayPanel()
   End Sub

   'increase or decrease the fontsize and redraw according to current setting
   Private Sub DetailUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailUpDown.ValueChanged
      ' Same as the team font: the shared detail size changes, then the display is redrawn.
      BracketImageFactory.DETAIL_FONT_SIZE = DetailUpDown.Value
      updateDisplayPanel()
   End Sub

End Class

''' <summary>
''' setDivision loads the division's games, then updateDisplayPanel fills the pool list and draws
''' the bracket once into ivImageCache. Zooming only rescales that cached image. A font change
''' writes the factory's shared size and rebuilds both views through updateDisplayPanel.
''' </summary>
Public Class BracketViewer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by setDivision. While it is Nothing, updateDisplayPanel leaves both views untouched.
    ''' </summary>
    Dim ivCurrDiv As Division
    Dim ivCurrGames As RoundGamesCollection
    ''' <summary>
    ''' Unscaled bracket image. Every zoom scales from this original, not from the last scaled
    ''' bitmap, so repeated zooms do not compound blur.
    ''' </summary>
    Dim ivImageCache As Image
    ''' <summary>
    ''' Scale applied by setScaledCachedImage, where 1 means 100 percent. It persists across
    ''' redraws, so a font change keeps the current zoom.
    ''' </summary>
    Dim ivZoomFactor As Double = 1

    ' **************************** EVENT HANDLERS *******************************

    Private Sub BracketViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(Me.ZoomButton, "Magnify")

        'initialize font sizes
        TeamFontUpDown.Value = BracketImageFactory.TEAM_FONT_SIZE
        ' InitializeComponent already set both values from the same shared sizes, so ValueChanged
        ' fires here only if those sizes changed in between.
        DetailUpDown.Value = BracketImageFactory.DETAIL_FONT_SIZE

    End Sub

    ' Set the division for the grid to view
    '
    Public Sub setDivision(ByVal pDivision As Division)
        ivCurrDiv = pDivision
        AppController.getMom().Cursor = Cursors.WaitCursor
        ' Games must be loaded before updateDisplayPanel, because fillPoolGamesList reads
        ' ivCurrGames.
        ivCurrGames = pDivision.GameGetter.getAllRoundGames()

        updateDisplayPanel()

        ' Both radio buttons share the form, so checking one unchecks the other. Both
        ' CheckedChanged handlers then run and swap the panels. A division without pools opens on
        ' the bracket view.
        If ivCurrDiv.hasPools Then
            PoolDisplayRB.Checked = True
        Else
            BracketDisplayRB.Checked = True
        End If

        AppController.getMom().Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The Else branch shows the bracket controls but not BracketDisplayPanel. Showing that panel
    ''' is left to BracketDisplayRB_CheckedChanged, which runs on the same switch.
    ''' </summary>
    Private Sub PoolDisplayRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PoolDisplayRB.CheckedChanged
        If PoolDisplayRB.Checked Then
            PoolDisplayPanel.Visible = True
            BracketDisplayPanel.Visible = False
            ZoomUpDown.Visible = False
            ZoomButton.Visible = False
            TeamFontUpDown.Visible = False
            TeamFontSizeLabel.Visible = False
            DetailUpDown.Visible = False
            DetailFontLabel.Visible = False

        Else

            PoolDisplayPanel.Visible = False
            ZoomUpDown.Visible = True
            ZoomButton.Visible = True
            TeamFontUpDown.Visible = True
            TeamFontSizeLabel.Visible = True
            DetailUpDown.Visible = True
            DetailFontLabel.Visible = True
        End If
    End Sub

    Private Sub BracketDisplayRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BracketDisplayRB.CheckedChanged

        If BracketDisplayRB.Checked Then
            BracketDisplayPanel.Visible = True
            PoolDisplayPanel.Visible = False
        Else
            BracketDisplayPanel.Visible = False
        End If
    End Sub

    ' ******************************** GUI DISPLAY MANIPULATION *******************************

    'populate the list with all pool games
    '
    Private Sub fillPoolGamesList()
        ' Font changes call this again through updateDisplayPanel, so the list is cleared first to
        ' avoid duplicate rows.
        PoolGamesList.Items.Clear()

        ' Walks rounds 1 to the highest and takes only POOL-type games, each round sorted by date.
        For lvRound As Short = 1 To ivCurrGames.getHighestRound
            Dim lvRoundGames As RoundGames = ivCurrGames.getRoundGames(lvRound, ROUND_TYPE.POOL)
            lvRoundGames.sortByDate()
            For Each lvGame As Game In lvRoundGames
                ' Sub-items are added in column order: Game #, Date & Time, Location, Pool, Round,
                ' Home, Away. Score and state follow those seven.
                Dim lvGameItem As New PoolListItem(CStr(lvGame.getID))

                If lvGame.isScheduled Then
                    lvGameItem.SubItems.Add(Format(lvGame.getTimeSlot.getTime, "g"))
                    lvGameItem.SubItems.Add(lvGame.getTimeSlot.getField.Name)
                Else
                    ' An unscheduled game shows dashes for time and location when it is a true
                    ' BYE, and blanks when it is merely not yet scheduled.
                    If isTrueBYEGame(ivCurrDiv, lvGame) Then
                        lvGameItem.SubItems.Add("-----------------")
                        lvGameItem.SubItems.Add("-----------------")
                    Else
                        lvGameItem.SubItems.Add("")
                        lvGameItem.SubItems.Add("")
                    End If
                End If

                Dim lvPool As Pool = ivCurrDiv.getPoolManager.getPool(lvGame)
                lvGameItem.SubItems.Add(lvPool.Name)
                lvGameItem.SubItems.Add(CStr(lvRound))
                lvGameItem.SubItems.Add(lvGame.getHomeTeam.Name)
                lvGameItem.SubItems.Add(lvGame.getAwayTeam.Name)
                ' Score reads as home then away, for example "3 - 1".
                lvGameItem.SubItems.Add(CStr(lvGame.getHomeScore) & " - " & CStr(lvGame.getAwayScore))
                lvGameItem.SubItems.Add(getGameStateString(lvGame.getGameState))
                lvGameItem.setGame(lvGame)

                lvGameItem.setRound(lvRound)

                PoolGamesList.Items.Add(lvGameItem)
            Next
        Next
    End Sub

    'update the display panel according to whether a pool
    'game or bracket is selected
    '
    Private Sub updateDisplayPanel()
        AppController.mousePointerToHourGlass()

        If ivCurrDiv IsNot Nothing Then

            ' A view is filled only when the division has that kind of play. Otherwise its radio
            ' button is disabled.
            If ivCurrDiv.hasPools Then
                PoolDisplayRB.Enabled = True
                fillPoolGamesList()
            Else
                PoolDisplayRB.Enabled = False
            End If

            If ivCurrDiv.hasBracket Then
                BracketDisplayRB.Enabled = True
                ' The drawing comes first because setBracketPanelSize reads BracketImage.Image,
                ' which drawDivisionBracket sets.
                drawDivisionBracket()
                setBracketPanelSize()
            Else
                BracketDisplayRB.Enabled = False
            End If
        End If

        AppController.mousePointerToNormal()
    End Sub

    ' Draw the selected division bracket image
    '
    Private Sub drawDivisionBracket()

        ' Redraws from the division with the factory's current font sizes, then applies the
        ' current zoom.
        Dim lvOldCache As Image = ivImageCache
        ivImageCache = BracketImageFactory.drawBracket(ivCurrDiv)
        If lvOldCache IsNot Nothing Then lvOldCache.Dispose()

        setScaledCachedImage()

    End Sub

    ' Resize the cached bracket image (called on zoom) and display
    Private Sub setScaledCachedImage()

        With ivImageCache
            Dim graph As Graphics
            Dim destRect As Rectangle
            Dim hdcptr As IntPtr
            Dim bmp As Bitmap

            ' Example: a 800x400 cache at factor 1.25 gives a 1000x500 bitmap.
            bmp = New Bitmap(CInt(.Width * ivZoomFactor), CInt(.Height * ivZoomFactor))
            graph = Graphics.FromImage(bmp)
            graph.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
            graph.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            graph.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
            Dim newRectangle As New Rectangle(0, 0, CInt(.Width * ivZoomFactor), CInt(.Height * ivZoomFactor))
            destRect = newRectangle
            ' Draws the whole source image into the scaled destination rectangle using bicubic
            ' interpolation.
            graph.DrawImage(ivImageCache, destRect, 0, 0, .Width, .Height, GraphicsUnit.Pixel)
            graph.Dispose()

            ' The picture box takes the bitmap's size, so the auto-scrolling panel can scroll over
            ' the whole bracket.
            BracketImage.Width = bmp.Width
            BracketImage.Height = bmp.Height

            Dim lvOldImage As Image = BracketImage.Image
            BracketImage.Image = bmp
            If lvOldImage IsNot Nothing Then lvOldImage.Dispose()
        End With
    End Sub


    ' ************************************************** BRACKET MANIPULATION ********************************************


    ' Handle the window resize event by adjustng panel size to 
    ' new visibility port
    '
    Private Sub BracketViewer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Only set the panel dimensions to display if they fit in a
        ' canvass no larger than the form window (at least initially)
        '
        If Me.Height - PoolDisplayPanel.Top > 0 Then
            ' Stretches the pool panel to the form's bottom and right edges whenever there is
            ' positive room.
            PoolDisplayPanel.Height = Me.Height - PoolDisplayPanel.Top
        End If

        If Me.Width - PoolDisplayPanel.Left > 0 Then
            PoolDisplayPanel.Width = Me.Width - PoolDisplayPanel.Left
        End If

        setBracketPanelSize()

    End Sub

    Private Sub setBracketPanelSize()
        ' Only set the panel dimensions to display if they fit in a
        ' canvass no larger than the form window (at least initially)
        '
        If Me.Height - BracketDisplayPanel.Top - getScrollBarHeight() * 2 > 0 Then
            If (BracketImage.Image IsNot Nothing) AndAlso
               (Me.Height - BracketDisplayPanel.Top - getScrollBarHeight() * 2 > BracketImage.Image.Height) Then
                BracketDisplayPanel.Height = CInt(BracketImage.Image.Height + getScrollBarHeight())
            Else
                BracketDisplayPanel.Height = CInt(Me.Height - BracketDisplayPanel.Top - getScrollBarHeight() * 2)
            End If
        End If

        ' Width uses half a scrollbar as margin but adds two when the image fits. Example: width
        ' 800, left 8, scrollbar 17 gives 783.5 available. A 500-wide image gets a 534-wide panel.
        ' A wider image gets CInt(783.5) = 784.
        If (Me.Width - BracketDisplayPanel.Left) - getScrollBarWidth() / 2 > 0 Then
            If BracketImage.Image IsNot Nothing AndAlso
               (Me.Width - BracketDisplayPanel.Left) - getScrollBarWidth() / 2 > BracketImage.Image.Width Then
                BracketDisplayPanel.Width = CInt(BracketImage.Image.Width + getScrollBarWidth() * 2)
            Else
                BracketDisplayPanel.Width = CInt(Me.Width - BracketDisplayPanel.Left - getScrollBarWidth() / 2)
            End If
        End If

    End Sub

    Private Sub PoolDisplayPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PoolDisplayPanel.Resize
        If Me.PoolDisplayPanel.Height - PoolGamesList.Top > 0 Then
            ' Keeps the list inside the panel, leaving room for scrollbars.
            PoolGamesList.Height = CInt(Me.PoolDisplayPanel.Height - PoolGamesList.Top - getScrollBarHeight() * 2)
        End If

        If Me.PoolDisplayPanel.Width - PoolGamesList.Left > 0 Then
            PoolGamesList.Width = CInt(Me.PoolDisplayPanel.Width - PoolGamesList.Left - getScrollBarWidth() / 2)
        End If

    End Sub

    Private Sub ZoomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomButton.Click
        ' The text is compared numerically and capped at 150 before conversion. For example, 80
        ' gives a factor of 0.8, and 200 becomes 150, giving 1.5.
        If ZoomUpDown.Text > 150 Then
            ZoomUpDown.Text = 150
        End If

        ivZoomFactor = CShort(ZoomUpDown.Text) / 100

        setScaledCachedImage()

    End Sub

    ' Pool Stuff ****************************************************************

    Private Sub PoolGamesList_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles PoolGamesList.ColumnClick
        ' A new comparer for the clicked column index is assigned on each click. Assigning
        ' ListViewItemSorter makes the list re-sort at once.
        Me.PoolGamesList.ListViewItemSorter = New ListViewItemComparer(e.Column)
    End Sub

    Private Sub PoolDisplayPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PoolDisplayPanel.Paint

    End Sub

    Private Sub FontButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim hl As New FontDialog
        hl.ShowDialog()

    End Sub

    Private Sub TeamFontUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeamFontUpDown.ValueChanged
        ' Stores the shared size, then rebuilds both the pool list and the bracket. The bracket is
        ' redrawn at the new size and rescaled by the kept zoom factor.
        BracketImageFactory.TEAM_FONT_SIZE = TeamFontUpDown.Value
        updateDisplayPanel()

    End Sub

    Private Sub DetailUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailUpDown.ValueChanged
        ' Same flow as the team font size, applied to the detail text size.
        BracketImageFactory.DETAIL_FONT_SIZE = DetailUpDown.Value
        updateDisplayPanel()

    End Sub
End Class

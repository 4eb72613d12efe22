''' <summary>
''' Builds printable game schedules for every division and shows them in an embedded Crystal Reports
''' viewer. On load it flattens every game into two GameDataset tables, each sorted by game time:
''' one with every game and one without true bye games. The Build button picks a report class from
''' the list index and binds it to one of those datasets, depending on the bye check box. Print and
''' Export act on whatever report the viewer holds, and a viewer refresh reruns the data load.
''' </summary>
Public Class GameReportViewer
    ''' <summary>
    ''' Staging record for one game. loadDataset fills one per game, sortDataByGameTime reorders
    ''' them, and each becomes one GamesTable row whose columns share its field names.
    ''' </summary>
    Private Class GameData
        Public DivisionName As String
        Public Round As String
        Public GameType As String
        Public GameNumber As String
        Public HomeTeam As String
        Public AwayTeam As String
        Public PlayingArea As String
        Public GameTime As Date
        Public Score As String

    End Class
    ''' <summary>
    ''' Only loadDataset fills these two. ivData holds every game; ivDataNoByes leaves out games
    ''' isTrueBYEGame flags and uses the display team strings.
    ''' </summary>
    Private ivData As GameDataset
    Private ivDataNoByes As GameDataset

    Private Sub GameReportViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Item order must match the Select Case in loadReport: index 0 is the playing area report,
        ' 1 is by date, 2 is by division and 3 is pool games only.
        ReportList.Items.Add("by " + ivTournament.getFieldCollection.getFieldType)
        ReportList.Items.Add("by Date")
        ReportList.Items.Add("by Division")
        ReportList.Items.Add("for Pool Games Only")
        ReportList.SelectedIndex = 0
        ReportStatusLabel.Text = "Please be patient while I preload report data..."
        ' Showing and repainting the form before the blocking load lets the patience message
        ' appear while data is gathered.
        Me.Show()
        Me.Refresh()

        loadDataset()

        ReportStatusLabel.Text = ""
    End Sub

    Private Sub loadDataset()
        Dim lList As ArrayList = New ArrayList
        Dim lDivision As Division
        Dim lGame As Game
        Dim lData As GameData
        Dim lRow As DataRow
        Dim lObj As Object
        Dim ltemp As ArrayList = New ArrayList
        ' An exception anywhere here ends the load with a message, and a dataset not yet
        ' reassigned keeps its earlier contents.
        Try
            For Each lDivision In ivTournament.getDivisions
                With lDivision.GameGetter
                    Dim lRound As Short
                    Dim lGames As RoundGamesCollection
                    Dim lRoundGames As RoundGames
                    lGames = .getAllRoundGames

                    ' Rounds run from 1 to getHighestRound inclusive, and each round visits every
                    ' round type from POOL through CONSOLATION_BRACKET. Games are therefore collected by
                    ' round, then type, before sorting.
                    For lRound = 1 To lGames.getHighestRound
                        Dim lType As ROUND_TYPE
                        For lType = ROUND_TYPE.POOL To ROUND_TYPE.CONSOLATION_BRACKET
                            lRoundGames = lGames.getRoundGames(lRound, lType)
                            For Each lGame In lRoundGames
                                lData = New GameData
                                ' Separate record for the no-bye list. It is declared As Object,
                                ' so its members are resolved at run time.
                                lObj = New GameData
                                lData.GameNumber = lGame.getID
                                lData.DivisionName = lDivision.Name
                                lData.GameType = UtilityFunctions.getRoundTypeString(lType)
                                lData.HomeTeam = UtilityFunctions.getHomeTeamString(lDivision, lGame)
                                lData.AwayTeam = UtilityFunctions.getAwayTeamString(lDivision, lGame)


                                ' Two-digit round text keeps text order numeric up to 99; for
                                ' example, round 3 becomes "03" and orders before "10".
                                lData.Round = Format(lRound, "00")

                                lObj.GameNumber = lGame.getID
                                lObj.DivisionName = lDivision.Name
                                lObj.GameType = UtilityFunctions.getRoundTypeString(lType)
                                lObj.Round = Format(lRound, "00")
                                ' Only a scheduled game has a time slot to read the time and the
                                ' playing area from.
                                If lGame.isScheduled Then
                                    lData.GameTime = lGame.getTimeSlot.getTime
                                    lData.PlayingArea = lGame.getTimeSlot.getField.Name

                                    lObj.GameTime = lGame.getTimeSlot.getTime
                                    lObj.PlayingArea = lGame.getTimeSlot.getField.Name

                                Else
                                    ' An unscheduled game gets the default Date and the area label
                                    ' Unassigned.
                                    lData.GameTime = Nothing
                                    lData.Score = ""
                                    lData.PlayingArea = "Unassigned"

                                    lObj.GameTime = Nothing
                                    lObj.Score = ""
                                    lObj.PlayingArea = "Unassigned"
                                End If
                                ' True bye games still reach lList below but never ltemp.
                                If Not UtilityFunctions.isTrueBYEGame(lDivision, lGame) Then
                                    ' Home wins, away wins and ties show home-away,
                                    ' so scores 3 and 1 give "3-1". Any other state gets blank
                                    ' underscore lines.
                                    If lGame.getGameState = GAME_STATE.HOME_WIN Or lGame.getGameState = GAME_STATE.AWAY_WIN Or lGame.getGameState = GAME_STATE.TIE Then
                                        lData.Score = lGame.getHomeScore & "-" & lGame.getAwayScore
                                        lobj.Score = lGame.getHomeScore & "-" & lGame.getAwayScore
                                    Else
                                        lData.Score = "___ - ___"
                                        lobj.Score = "___ - ___"
                                    End If
                                    lObj.HomeTeam = UtilityFunctions.getHomeTeamStringForDisplay(lDivision, lGame)
                                    lObj.AwayTeam = UtilityFunctions.getAwayTeamStringForDisplay(lDivision, lGame)
                                    ltemp.Add(lObj)

                                End If
                                lList.Add(lData)
                            Next
                        Next

                    Next
                End With
                
            Next

            ' Sorting the staging lists means rows go into each table already in time order.
            sortDataByGameTime(lList)
            sortDataByGameTime(ltemp)
            ivData = New GameDataset
            ivData.Tables("GamesTable").Columns("GameTime").AllowDBNull = True
            For Each lData In lList
                lRow = ivData.Tables("GamesTable").NewRow
                lRow("PlayingArea") = lData.PlayingArea
                lRow("GameTime") = IIf(lData.GameTime = Nothing, DBNull.Value, lData.GameTime)
                lRow("GameType") = lData.GameType
                lRow("Round") = lData.Round
                lRow("DivisionName") = lData.DivisionName
                lRow("GameNumber") = lData.GameNumber
                lRow("HomeTeam") = lData.HomeTeam
                lRow("AwayTeam") = lData.AwayTeam
                lRow("Score") = lData.Score
                ivData.Tables("GamesTable").Rows.Add(lRow)
            Next

            ivDataNoByes = New GameDataset
            ivDataNoByes.Tables("GamesTable").Columns("GameTime").AllowDBNull = True
            For Each lData In ltemp
                lRow = ivDataNoBYes.Tables("GamesTable").NewRow
                lRow("PlayingArea") = lData.PlayingArea
                lRow("GameTime") = IIf(lData.GameTime = Nothing, DBNull.Value, lData.GameTime)
                lRow("GameType") = lData.GameType
                lRow("Round") = lData.Round
                lRow("DivisionName") = lData.DivisionName
                lRow("GameNumber") = lData.GameNumber
                lRow("HomeTeam") = lData.HomeTeam
                lRow("AwayTeam") = lData.AwayTeam
                lRow("Score") = lData.Score
                ivDataNoByes.Tables("GamesTable").Rows.Add(lRow)
            Next
        Catch eX As Exception
            MessageBox.Show(eX.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exchange sort: for each position, every later item with an earlier time is swapped in, so
    ''' that position ends with the earliest remaining time. With 10:00, 9:00, 11:00, the first pass
    ''' moves 9:00 to the front, giving 9:00, 10:00, 11:00, and no later comparison swaps. Work
    ''' grows with the square of the count, and lists longer than 32768 items overflow the Int16
    ''' counters.
    ''' </summary>
    Private Sub sortDataByGameTime(ByRef pDataArray As ArrayList)
        Dim lInd1 As Int16
        Dim lInd2 As Int16
        Dim ltemp As GameData
        For lInd1 = 0 To pDataArray.Count - 2
            For lInd2 = lInd1 + 1 To pDataArray.Count - 1
                If CDate(pDataArray(lInd2).GameTime) <> Date.MinValue Then
                    If CDate(pDataArray(lInd1).GameTime) = Date.MinValue OrElse CDate(pDataArray(lInd1).GameTime) > CDate(pDataArray(lInd2).GameTime) Then
                        ltemp = pDataArray(lInd1)
                        pDataArray(lInd1) = pDataArray(lInd2)
                        pDataArray(lInd2) = ltemp
                    End If
                End If
            Next
        Next
    End Sub

    Private Sub loadReport()
        ReportStatusLabel.Text = "Generating report..."
        Me.Refresh()

        Dim lReportDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument

        ' The list is a drop-down list set to index 0 on load, so one of these four cases always
        ' applies.
        Select Case ReportList.SelectedIndex
            Case 0
                lReportDoc = New GamesByPlayArea_CR
            Case 1
                lReportDoc = New GameByDate_CR
            Case 2
                lReportDoc = New GamesByDivision_CR
            Case 3
                lReportDoc = New PoolGamesByDivision_CR

        End Select
        ' Checked binds the dataset with every game, bye games included; unchecked binds the list
        ' without true bye games.
        If IncludeByeCheckBox.Checked Then
            lReportDoc.SetDataSource(ivData)

        Else
            lReportDoc.SetDataSource(ivDataNoByes)
        End If
        ' Assigning the source makes the viewer render the chosen report.
        CrystalReportViewer1.ReportSource = lReportDoc

        ReportStatusLabel.Text = ""

    End Sub

    Private Sub BuildButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuildButton.Click
        ' The wait cursor is set on the object returned by appController.getMom for as long as
        ' report generation runs.
        appController.getMom.Cursor = Cursors.WaitCursor

        loadReport()

        ' Print and Export start disabled and become usable only after a first build.
        PrintButton.Enabled = True
        ExportButton.Enabled = True

        appController.getMom.Cursor = Cursors.Default

    End Sub

    Private Sub CrystalReportViewer1_ReportRefresh(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ViewerEventArgs) Handles CrystalReportViewer1.ReportRefresh
        ' Rebuilds both datasets from the tournament. Only loadReport binds a dataset to a report,
        ' so the next Build uses the new data.
        loadDataset()

    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        ' The viewer's own print and export buttons are hidden, so printing goes only through this
        ' check. A report must be loaded and passRegisteredRestriction(True) must return True.
        If CrystalReportViewer1.ReportSource IsNot Nothing AndAlso appController.passRegisteredRestriction(True) Then
            CrystalReportViewer1.PrintReport()

        End If

    End Sub

    Private Sub ExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        ' Same gate as printing, applied before the viewer's export dialog opens.
        If CrystalReportViewer1.ReportSource IsNot Nothing AndAlso appController.passRegisteredRestriction(True) Then
            CrystalReportViewer1.ExportReport()
        End If

    End Sub
End Class

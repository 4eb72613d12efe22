Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Collects every timeslot from all playing areas plus the to-be-determined area into a flat,
''' time-sorted dataset and shows it through one of three report layouts. Loading the form fills
''' ivData once through loadDataset. The build button then picks a layout from the list, binds it to
''' ivData and shows it, and only after that are printing and exporting enabled. The order of items
''' in the list must match the cases in loadReport.
''' </summary>
Public Class FieldReportViewer

    ''' <summary>
    ''' Holds the last built dataset, and every layout is bound to this same object. It stays
    ''' Nothing until loadDataset reaches its assignment.
    ''' </summary>
    Dim ivData As FieldDataset

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region "Supporting Data Class"

    ''' <summary>
    ''' Holds one report row in memory so the rows can be sorted before they are copied into the
    ''' dataset table.
    ''' </summary>
    Private Class FieldData
        Public AreaName As String
        Public GameTime As Date
        Public Round, Division, GameNumber As String
        Public HomeTeam, AwayTeam, Score As String
    End Class

#End Region

#Region "Data-retrieval Routines"
    Private Sub loadDataset()
        Dim AreaCollection As New Collection
        Dim DataArray As New ArrayList
        Dim D As FieldData
        Dim F As Field
        Dim FO As FieldOpening
        Dim G As Game
        Dim R As DataRow
        Dim TS As TimeSlot
        Try
            For Each F In ivTournament.getFieldCollection()
                AreaCollection.Add(F)
            Next

            ' The to-be-determined area is appended after the real areas so its timeslots appear
            ' in the report too.
            AreaCollection.Add(ivTournament.getFieldCollection().ToBeDetermined)

            For Each F In AreaCollection
                For Each FO In F.getFieldOpenings
                    For Each TS In FO.getTimeSlots
                        D = New FieldData
                        D.AreaName = F.Name
                        D.GameTime = TS.getTime
                        ' A round of -1 is shown as N/A, and round 3 becomes "3".
                        If TS.getRound = -1 Then
                            D.Round = "N/A"
                        Else
                            D.Round = CStr(TS.getRound)
                        End If

                        D.Division = FO.getDivision.Name

                        If TS.isAssigned Then
                            G = TS.getGame
                            D.GameNumber = CStr(G.getID)
                            ' When a team is not yet set, the display text is built from the
                            ' game's division and the game itself instead of a team name.
                            If G.getHomeTeam Is Nothing Then
                                D.HomeTeam = UtilityFunctions.getHomeTeamStringForDisplay(ivTournament.getDivision(G.getDivisionID), G)
                            Else
                                D.HomeTeam = G.getHomeTeam.Name
                            End If
                            If G.getAwayTeam Is Nothing Then
                                D.AwayTeam = UtilityFunctions.getAwayTeamStringForDisplay(ivTournament.getDivision(G.getDivisionID), G)
                            Else
                                D.AwayTeam = G.getAwayTeam.Name
                            End If
                            ' A score is shown only once the game has a result (a win or a tie),
                            ' so 2 to 1 gives "2-1". Otherwise the row gets blanks to fill
                            ' in by hand.
                            If G.getGameState = GAME_STATE.HOME_WIN Or G.getGameState = GAME_STATE.AWAY_WIN Or G.getGameState = GAME_STATE.TIE Then
                                D.Score = CStr(G.getHomeScore) & "-" & CStr(G.getAwayScore)
                            Else
                                D.Score = "___ - ___"
                            End If
                        Else
                            ' Unassigned slots still produce a row, with empty game and team
                            ' fields, so free slots show in the report.
                            D.GameNumber = ""
                            D.HomeTeam = ""
                            D.AwayTeam = ""
                            D.Score = ""
                        End If

                        DataArray.Add(D)
                    Next
                Next
            Next

            sortDataByGameTime(DataArray)

            ' A new dataset replaces the old one, so a reload never appends duplicate rows.
            ivData = New FieldDataset

            For Each D In DataArray
                R = ivData.Tables("FieldUsageTable").NewRow
                R("AreaName") = D.AreaName
                R("GameTime") = D.GameTime
                R("Round") = D.Round
                R("Division") = D.Division
                R("GameNumber") = D.GameNumber
                R("HomeTeam") = D.HomeTeam
                R("AwayTeam") = D.AwayTeam
                R("Score") = D.Score

                ivData.Tables("FieldUsageTable").Rows.Add(R)
            Next

        Catch ex As Exception
            ' Tell the user the report data could not be loaded.
            MessageBox.Show("Unable to load report data: " & ex.Message)
        End Try
    End Sub
    Private Sub sortDataByGameTime(ByRef pDataArray As ArrayList)
        Dim I, J As Short
        Dim D As FieldData

        For I = 0 To pDataArray.Count - 2
            For J = I + 1 To pDataArray.Count - 1
                If CDate(pDataArray(I).GameTime) > CDate(pDataArray(J).GameTime) Then
                    'switch
                    D = pDataArray(I)
                    pDataArray(I) = pDataArray(J)
                    pDataArray(J) = D
                End If
            Next
        Next
    End Sub

#End Region

#Region "Form Handlers and Routines"

    Private Sub FieldReportViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppController.mousePointerToHourGlass()

        ReportList.Items.Add("by " & ivTournament.getFieldCollection.getFieldType)
        ReportList.Items.Add("by Date")
        ReportList.Items.Add("by Division")
        ReportList.SelectedIndex = 0

        ReportStatusLabel.Text = "Please be patient while I preload report data..."
        ' Showing and refreshing the form first paints the status text before the slow load blocks
        ' the thread.
        Me.Show()
        Me.Refresh()

        loadDataset()

        ReportStatusLabel.Text = ""
        AppController.mousePointerToNormal()
    End Sub
    Private Sub loadReport()
        Dim report As ReportDocument

        ReportStatusLabel.Text = "Generating report..."
        Me.Refresh()

        ' Indexes 0, 1 and 2 match the order in which the Load handler added the items: play area,
        ' date, division.
        Select Case ReportList.SelectedIndex
            Case 0
                report = New TimeslotsByPlayArea_CR
            Case 1
                report = New TimeslotsByDate_CR
            Case 2
                report = New TimeslotsByDivision_CR
        End Select
        ' All three layouts read the same dataset, and only their grouping differs.
        report.SetDataSource(ivData)

        CrystalReportViewer1.ReportSource = report
        ReportStatusLabel.Text = ""
    End Sub

    Private Sub BuildButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuildButton.Click
        AppController.getMom.Cursor = System.Windows.Forms.Cursors.WaitCursor
        loadReport()

        PrintButton.Enabled = True
        ExportButton.Enabled = True
        AppController.getMom.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds ivData from the current tournament data when the viewer's refresh is used.
    ''' </summary>
    Private Sub CrystalReportViewer1_ReportRefresh(ByVal source As System.Object, ByVal e As CrystalDecisions.Windows.Forms.ViewerEventArgs) Handles CrystalReportViewer1.ReportRefresh
        loadDataset()
        Dim shownReport As ReportDocument = TryCast(CrystalReportViewer1.ReportSource, ReportDocument)
        If Not shownReport Is Nothing AndAlso Not ivData Is Nothing Then
            shownReport.SetDataSource(ivData)
        End If
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        ' The viewer's own print and export buttons are hidden, so this form prints and exports
        ' only through these handlers. Both need a bound report and a True result from
        ' passRegisteredRestriction.
        If Not CrystalReportViewer1.ReportSource Is Nothing Then
            If AppController.passRegisteredRestriction(True) Then
                CrystalReportViewer1.PrintReport()
            End If
        End If
    End Sub

    Private Sub ExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        If Not CrystalReportViewer1.ReportSource Is Nothing Then
            If AppController.passRegisteredRestriction(True) Then
                CrystalReportViewer1.ExportReport()
            End If
        End If
    End Sub

#End Region
End Class

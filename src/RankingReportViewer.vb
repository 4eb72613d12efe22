''' <summary>
''' Shows the pool standings of every division with pools in the embedded report viewer, one row per
''' team, pool by pool in the order getPoolSeedResults returns, with the fields of the controller's
''' pool rank list.
''' Print and Export act on the shown report, and a viewer refresh reloads the standings.
''' </summary>
Public Class RankingReportViewer

    Private Sub RankingReportViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadReport()
    End Sub

    Private Sub loadReport()
        Dim lData As New DataSet
        Dim lTable As DataTable = lData.Tables.Add("PoolRankingTable")
        Dim lName As String
        Dim lDivision As Division
        Dim lSeedResult As PoolSeedResult
        Dim lPool As Pool
        Dim lResults As ArrayList
        Dim lReportDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        For Each lName In New String() {"Division", "Rank", "From Pool", "Team", "Record", "Rank Points", "H2H", "Offense Scored", "Defense Allowed"}
            lTable.Columns.Add(lName)
        Next
        For Each lDivision In ivTournament.getDivisions
            If lDivision.hasPools AndAlso lDivision.getPoolManager IsNot Nothing Then
                lResults = lDivision.getPoolManager.getPoolSeedResults
                ' Each pool's teams together, in the order of the seed results.
                For Each lPool In lDivision.getPoolManager
                    For Each lSeedResult In lResults
                        If lSeedResult.FromPool Is lPool Then
                            ' As in the pool rank list: "out" for a team without a bracket seed,
                            ' and the record as wins-losses-ties.
                            lTable.Rows.Add(lDivision.Name, IIf(lSeedResult.BracketSeed > 0, CStr(lSeedResult.BracketSeed), "out"), _
                                lSeedResult.FromPool.Name, lSeedResult.Team.Name, _
                                CStr(lSeedResult.Wins) & "-" & CStr(lSeedResult.Losses) & "-" & CStr(lSeedResult.Ties), _
                                CStr(lSeedResult.RankingPoints), CStr(lSeedResult.Head2Head.Keys.Count), _
                                CStr(lSeedResult.ScoredPoints), CStr(lSeedResult.AllowedPoints))
                        End If
                    Next
                Next
            End If
        Next
        lReportDoc.SetDataSource(lData)
        CrystalReportViewer1.ReportSource = lReportDoc
    End Sub

    Private Sub CrystalReportViewer1_ReportRefresh(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ViewerEventArgs) Handles CrystalReportViewer1.ReportRefresh
        loadReport()
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        ' Same registration gate as the other report viewers.
        If CrystalReportViewer1.ReportSource IsNot Nothing AndAlso AppController.passRegisteredRestriction(True) Then
            CrystalReportViewer1.PrintReport()
        End If
    End Sub

    Private Sub ExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        If CrystalReportViewer1.ReportSource IsNot Nothing AndAlso AppController.passRegisteredRestriction(True) Then
            CrystalReportViewer1.ExportReport()
        End If
    End Sub
End Class

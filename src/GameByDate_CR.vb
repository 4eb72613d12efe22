''' <summary>
''' Report document for the GameByDate_CR.rpt layout, which GameReportViewer binds to a GameDataset.
''' </summary>
Public Class GameByDate_CR
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "GameByDate_CR.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property

End Class

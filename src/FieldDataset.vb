''' <summary>
''' Data set that FieldReportViewer fills and binds to the timeslot reports: one FieldUsageTable row
''' per timeslot. GameTime is a Date; the other columns are text.
''' </summary>
Public Class FieldDataset
    Inherits DataSet

    Public Sub New()
        Dim lTable As DataTable = Tables.Add("FieldUsageTable")
        Dim lName As String
        For Each lName In New String() {"AreaName", "GameTime", "Round", "Division", "GameNumber", "HomeTeam", "AwayTeam", "Score"}
            lTable.Columns.Add(lName, IIf(lName = "GameTime", GetType(Date), GetType(String)))
        Next
    End Sub
End Class

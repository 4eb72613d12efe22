''' <summary>
''' Data set that GameReportViewer fills and binds to the game reports: one GamesTable row per game.
''' GameTime is a Date; the other columns are text.
''' </summary>
Public Class GameDataset
    Inherits DataSet

    Public Sub New()
        Dim lTable As DataTable = Tables.Add("GamesTable")
        Dim lName As String
        For Each lName In New String() {"PlayingArea", "GameTime", "GameType", "Round", "DivisionName", "GameNumber", "HomeTeam", "AwayTeam", "Score"}
            lTable.Columns.Add(lName, IIf(lName = "GameTime", GetType(Date), GetType(String)))
        Next
    End Sub
End Class

' Stand-in for the Crystal Reports runtime (CrystalDecisions.* assemblies), holding only the members
' this program uses. The .rpt layouts are not available, so no layout is rendered: the viewer shows
' the rows of the report's data set in a plain grid, in the order and selection that the layout's
' name gives (by play area, by date, by division, pool games only), prints them as a plain table and
' exports them as CSV text.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO

Namespace Global.CrystalDecisions.CrystalReports.Engine

    Public Class Section
    End Class

    Public Class ReportDefinition
        ''' <summary>
        ''' This list is always empty, while a loaded Crystal report lists the sections of its
        ''' layout.
        ''' </summary>
        Public ReadOnly Sections As New List(Of Section)
    End Class

    Public Class ReportDocument
        Inherits Component

        Friend DataSource As DataSet
        Public ReadOnly ReportDefinition As New ReportDefinition

        ''' <summary>
        ''' This stub only keeps the data set for the viewer to read, while Crystal's ReportDocument
        ''' binds it to the tables of a loaded report.
        ''' </summary>
        Public Sub SetDataSource(ByVal dataSet As DataSet)
            DataSource = dataSet
        End Sub
    End Class

    Public Class ReportClass
        Inherits ReportDocument

        ''' <summary>
        ''' This is a plain stored property, and no layout is loaded from it, while Crystal's
        ''' ReportClass loads the embedded .rpt by this name; the viewer here only uses it as a key
        ''' into Layouts.
        ''' </summary>
        Public Overridable Property ResourceName As String
    End Class

End Namespace

Namespace Global.CrystalDecisions.Shared

    ''' <summary>
    ''' This class has none of the export settings of the library class.
    ''' </summary>
    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class

End Namespace

Namespace Global.CrystalDecisions.ReportSource

    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(1)
    End Class

End Namespace

Namespace Global.CrystalDecisions.Windows.Forms

    Public Class ViewerEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' A tool bar (Print, Export, Refresh) over a grid showing the first table of the report's data set.
    ''' </summary>
    Public Class CrystalReportViewer
        Inherits Control

        Public Event ReportRefresh(ByVal source As Object, ByVal e As ViewerEventArgs)

        Private ivGrid As New DataGridView
        Private ivBar As New ToolStrip
        Private ivPrintItem As ToolStripItem
        Private ivExportItem As ToolStripItem
        Private ivSource As Object
        Private ivPrintRow As Integer

        ''' <summary>
        ''' ActiveViewIndex is stored only, and nothing here switches views by it as Crystal's
        ''' viewer does.
        ''' </summary>
        Public Property ActiveViewIndex As Integer

        Public Sub New()
            ivGrid.Dock = DockStyle.Fill
            ivGrid.ReadOnly = True
            ivGrid.AllowUserToAddRows = False
            ivGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            ivPrintItem = ivBar.Items.Add("Print", Nothing, Sub() PrintReport())
            ivExportItem = ivBar.Items.Add("Export", Nothing, Sub() ExportReport())
            ivBar.Items.Add("Refresh", Nothing, Sub() RaiseEvent ReportRefresh(Me, New ViewerEventArgs))
            Controls.Add(ivGrid)
            Controls.Add(ivBar)
        End Sub

        Public Property ReportSource As Object
            Get
                Return ivSource
            End Get
            Set(ByVal value As Object)
                ' Only a ReportDocument shows rows here; Crystal's viewer also takes the path of a
                ' .rpt file, which gives an empty grid in this stub.
                ivSource = value
                ivGrid.DataSource = getTable()
            End Set
        End Property

        Public Property ShowPrintButton As Boolean
            Get
                Return ivPrintItem.Available
            End Get
            Set(ByVal value As Boolean)
                ivPrintItem.Available = value
            End Set
        End Property

        Public Property ShowExportButton As Boolean
            Get
                Return ivExportItem.Available
            End Get
            Set(ByVal value As Boolean)
                ivExportItem.Available = value
            End Set
        End Property

        ''' <summary>
        ''' In place of each .rpt layout's grouping and record selection: the sort and the row filter
        ''' of its rows, by the report's resource name.
        ''' </summary>
        Private Shared ReadOnly Layouts As New Dictionary(Of String, String()) From {
            {"GamesByPlayArea_CR.rpt", {"PlayingArea, GameTime", ""}},
            {"GameByDate_CR.rpt", {"GameTime, PlayingArea", ""}},
            {"GamesByDivision_CR.rpt", {"DivisionName, GameTime, PlayingArea", ""}},
            {"PoolGamesByDivision_CR.rpt", {"DivisionName, GameTime, PlayingArea", "GameType = 'pool play'"}},
            {"TimeslotsByPlayArea_CR.rpt", {"AreaName, GameTime", ""}},
            {"TimeslotsByDate_CR.rpt", {"GameTime, AreaName", ""}},
            {"TimeslotsByDivision_CR.rpt", {"Division, GameTime, AreaName", ""}}}

        Private Function getTable() As DataTable
            Dim lDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument = TryCast(ivSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            If lDoc Is Nothing OrElse lDoc.DataSource Is Nothing OrElse lDoc.DataSource.Tables.Count = 0 Then Return Nothing
            Dim lLayout() As String = Nothing
            If TypeOf lDoc Is CrystalDecisions.CrystalReports.Engine.ReportClass Then Layouts.TryGetValue(CType(lDoc, CrystalDecisions.CrystalReports.Engine.ReportClass).ResourceName, lLayout)
            If lLayout Is Nothing Then Return lDoc.DataSource.Tables(0)
            Return New DataView(lDoc.DataSource.Tables(0), lLayout(1), lLayout(0), DataViewRowState.CurrentRows).ToTable()
        End Function

        ''' <summary>
        ''' Prints the column names and rows as a table, page after page, through a print preview.
        ''' </summary>
        Public Sub PrintReport()
            If getTable() Is Nothing Then Return
            Dim lDoc As New PrintDocument
            AddHandler lDoc.PrintPage, AddressOf printPage
            ivPrintRow = 0
            ' Crystal's viewer opens a print dialog, while this stub opens a print preview, from
            ' which printing is started.
            Dim lPreview As New PrintPreviewDialog
            lPreview.Document = lDoc
            lPreview.ShowDialog()
        End Sub

        Private Sub printPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Dim lTable As DataTable = getTable()
            Dim lBox As Rectangle = e.MarginBounds
            Dim lHeight As Single = Font.GetHeight(e.Graphics) + 2
            Dim lY As Single = lBox.Top
            Dim lX(lTable.Columns.Count) As Single
            Dim lCol As Integer
            Dim lRow As DataRow
            ' Each column gets a share of the page width in proportion to its widest text.
            For lCol = 0 To lTable.Columns.Count - 1
                lX(lCol + 1) = e.Graphics.MeasureString(lTable.Columns(lCol).ColumnName & "  ", Font).Width
                For Each lRow In lTable.Rows
                    lX(lCol + 1) = Math.Max(lX(lCol + 1), e.Graphics.MeasureString(lRow(lCol).ToString & "  ", Font).Width)
                Next
                lX(lCol + 1) += lX(lCol)
            Next
            For lCol = 0 To lTable.Columns.Count
                lX(lCol) = lBox.Left + lX(lCol) * lBox.Width / Math.Max(1, lX(lTable.Columns.Count))
            Next
            Using lBold As New Font(Font, FontStyle.Bold)
                For lCol = 0 To lTable.Columns.Count - 1
                    e.Graphics.DrawString(lTable.Columns(lCol).ColumnName, lBold, Brushes.Black, New RectangleF(lX(lCol), lY, lX(lCol + 1) - lX(lCol), lHeight))
                Next
            End Using
            lY += lHeight
            While ivPrintRow < lTable.Rows.Count AndAlso lY + lHeight <= lBox.Bottom
                For lCol = 0 To lTable.Columns.Count - 1
                    e.Graphics.DrawString(lTable.Rows(ivPrintRow)(lCol).ToString, Font, Brushes.Black, New RectangleF(lX(lCol), lY, lX(lCol + 1) - lX(lCol), lHeight))
                Next
                lY += lHeight
                ivPrintRow += 1
            End While
            e.HasMorePages = ivPrintRow < lTable.Rows.Count
            If Not e.HasMorePages Then ivPrintRow = 0
        End Sub

        ''' <summary>
        ''' Writes the column names and rows to a CSV file the user picks.
        ''' </summary>
        Public Sub ExportReport()
            Dim lTable As DataTable = getTable()
            If lTable Is Nothing Then Return
            Dim lDialog As New SaveFileDialog
            ' This stub offers only CSV or text, while Crystal's export offers formats such as PDF
            ' and Excel.
            lDialog.Filter = "CSV Files (*.csv)|*.csv|Text Files (*.txt)|*.txt"
            If lDialog.ShowDialog() <> DialogResult.OK Then Return
            Using lWriter As New StreamWriter(lDialog.FileName)
                Dim lCells As New List(Of String)
                For Each lColumn As DataColumn In lTable.Columns
                    lCells.Add(csv(lColumn.ColumnName))
                Next
                lWriter.WriteLine(String.Join(",", lCells))
                For Each lRow As DataRow In lTable.Rows
                    lCells.Clear()
                    For Each lValue As Object In lRow.ItemArray
                        lCells.Add(csv(lValue.ToString))
                    Next
                    lWriter.WriteLine(String.Join(",", lCells))
                Next
            End Using
        End Sub

        Private Shared Function csv(ByVal pText As String) As String
            Return """" & pText.Replace("""", """""") & """"
        End Function
    End Class

End Namespace

' Stand-in for the MSFlexGrid ActiveX control (AxMSFlexGridLib.AxMSFlexGrid, MSFlexGridLib.AlignmentSettings),
' which needs COM. A plain control that draws a grid of text cells. Row 0 is the fixed header row; Row and Col
' address the current cell that Text, CellAlignment and CellBackColor write to. Clicking a data row sets Row and
' RowSel to it, and dragging or shift-clicking moves RowSel, so rows Row to RowSel (either order) are selected.
Namespace Global.MSFlexGridLib
    ' value \ 3 gives left, center, right; value Mod 3 gives top, center, bottom.
    Public Enum AlignmentSettings
        ''' <summary>
        ''' This stub's AlignmentSettings has only these two members, while the library's
        ''' enumeration also has the left, bottom and general settings.
        ''' </summary>
        flexAlignCenterTop = 3
        flexAlignRightTop = 6
    End Enum
End Namespace

Namespace Global.AxMSFlexGridLib
    Public Class AxMSFlexGrid
        Inherits ScrollableControl
        Implements System.ComponentModel.ISupportInitialize

        Private Class Cell
            Public Text As String = ""
            Public BackColor As Color = SystemColors.Window
            Public Align As Integer = 1
        End Class

        Private Const ROW_HEIGHT As Integer = 16
        Private ivCells As New Collections.Generic.List(Of Cell())
        ' Widths in twips (15 to a pixel). The forms' saved layout had five columns and one row.
        Private ivWidths() As Integer = {960, 960, 960, 960, 960}
        Private ivRow, ivRowSel, ivCol As Integer

        Public Property ContainingControl As ContainerControl
        ''' <summary>
        ''' OcxState is only stored, and nothing in this stub reads it, while an AxHost applies the
        ''' saved state to its control.
        ''' </summary>
        Public Property OcxState As AxHost.State

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = SystemColors.AppWorkspace
            AutoScroll = True
            Rows = 1
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property Rows As Integer
            Get
                Return ivCells.Count
            End Get
            Set(ByVal value As Integer)
                Do While ivCells.Count < value
                    Dim lRow(ivWidths.Length - 1) As Cell
                    For i As Integer = 0 To lRow.Length - 1
                        lRow(i) = New Cell
                    Next
                    ivCells.Add(lRow)
                Loop
                ivCells.RemoveRange(value, ivCells.Count - value)
                ivRow = Math.Min(ivRow, value - 1)
                ivRowSel = Math.Min(ivRowSel, value - 1)
                layoutCells()
            End Set
        End Property

        ' Setting Row also collapses the selection to that row.
        Public Property Row As Integer
            Get
                Return ivRow
            End Get
            Set(ByVal value As Integer)
                ivRow = value
                ivRowSel = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' RowSel is read-only in this stub, while MSFlexGrid also lets code set RowSel to extend
        ''' the selection from Row.
        ''' </summary>
        Public ReadOnly Property RowSel As Integer
            Get
                Return ivRowSel
            End Get
        End Property

        ''' <summary>
        ''' This stub has no Cols property, so the column count stays at the five entries of
        ''' ivWidths, while MSFlexGrid lets code set the number of columns.
        ''' </summary>
        Public Property Col As Integer
            Get
                Return ivCol
            End Get
            Set(ByVal value As Integer)
                ivCol = value
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return ivCells(ivRow)(ivCol).Text
            End Get
            Set(ByVal value As String)
                ivCells(ivRow)(ivCol).Text = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' CellAlignment and CellBackColor are write-only in this stub, while MSFlexGrid also reads
        ''' both back for the current cell.
        ''' </summary>
        Public WriteOnly Property CellAlignment As MSFlexGridLib.AlignmentSettings
            Set(ByVal value As MSFlexGridLib.AlignmentSettings)
                ivCells(ivRow)(ivCol).Align = value
                Invalidate()
            End Set
        End Property

        Public WriteOnly Property CellBackColor As Color
            Set(ByVal value As Color)
                ivCells(ivRow)(ivCol).BackColor = value
                Invalidate()
            End Set
        End Property

        Public WriteOnly Property ColWidth(ByVal Index As Integer) As Integer
            Set(ByVal value As Integer)
                ivWidths(Index) = value
                layoutCells()
            End Set
        End Property

        Private Sub layoutCells()
            Dim lWidth As Integer = 0
            For Each lTwips As Integer In ivWidths
                lWidth = lWidth + lTwips \ 15
            Next
            AutoScrollMinSize = New Size(lWidth, ivCells.Count * ROW_HEIGHT)
            Invalidate()
        End Sub

        ' Data rows scroll; the header row stays on top and scrolls only sideways.
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            For r As Integer = 1 To ivCells.Count - 1
                paintRow(e.Graphics, r, r * ROW_HEIGHT + AutoScrollPosition.Y)
            Next
            paintRow(e.Graphics, 0, 0)
            MyBase.OnPaint(e)
        End Sub

        Private Sub paintRow(ByVal g As Graphics, ByVal r As Integer, ByVal y As Integer)
            Dim x As Integer = AutoScrollPosition.X
            Dim lSelected As Boolean = r > 0 And Math.Min(ivRow, ivRowSel) > 0 And r >= Math.Min(ivRow, ivRowSel) And r <= Math.Max(ivRow, ivRowSel)
            If y < -ROW_HEIGHT Or y > Height Then Exit Sub
            For c As Integer = 0 To ivWidths.Length - 1
                Dim lCell As Cell = ivCells(r)(c)
                Dim lRect As New Rectangle(x, y, ivWidths(c) \ 15, ROW_HEIGHT)
                Dim lBack As Color = lCell.BackColor
                Dim lFore As Color = ForeColor
                If r = 0 Then
                    lBack = SystemColors.Control
                ElseIf lSelected Then
                    lBack = SystemColors.Highlight
                    lFore = SystemColors.HighlightText
                End If
                Using lBrush As New SolidBrush(lBack)
                    g.FillRectangle(lBrush, lRect)
                End Using
                TextRenderer.DrawText(g, lCell.Text, Font, lRect, lFore, CType((lCell.Align \ 3) Or (lCell.Align Mod 3) * 4, TextFormatFlags))
                g.DrawRectangle(SystemPens.ControlDark, lRect.X, lRect.Y, lRect.Width - 1, lRect.Height - 1)
                x = x + lRect.Width
            Next
        End Sub

        ' Mono shifts the old pixels on scrolling, header included, so all is redrawn.
        Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Invalidate()
        End Sub

        ' The data row under y, or 0 on the header row.
        Private Function rowAt(ByVal y As Integer) As Integer
            If y < ROW_HEIGHT Then Return 0
            Return (y - AutoScrollPosition.Y) \ ROW_HEIGHT
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim r As Integer = rowAt(e.Y)
            Focus()
            If r > 0 And r < ivCells.Count Then
                If (ModifierKeys And Keys.Shift) = 0 Then ivRow = r
                ivRowSel = r
                Invalidate()
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            Dim r As Integer = Math.Min(rowAt(e.Y), ivCells.Count - 1)
            If e.Button = MouseButtons.Left And r > 0 And ivRow > 0 Then
                ivRowSel = r
                Invalidate()
            End If
            MyBase.OnMouseMove(e)
        End Sub
    End Class
End Namespace

''' <summary>
''' Orders ListViewItems by the text of one sub-item column so a ListView can sort them. Column 0 is
''' the item's own text.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    Private col As Integer

    Public Sub New()
        col = 0

    End Sub

    Public Sub New(ByVal column As Integer)
        col = column

    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Plain text comparison, so "10" sorts before "9".
        Return String.Compare(CType(x, System.Windows.Forms.ListViewItem).SubItems(col).Text, CType(y, System.Windows.Forms.ListViewItem).SubItems(col).Text)

    End Function


End Class

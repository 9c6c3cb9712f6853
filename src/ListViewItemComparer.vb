''' <summary>
''' Orders ListView rows by the text of one column, in reverse for SortOrder.Descending. The search pads the
''' counts so that text order is number order.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    Private col As Integer
    Private order As SortOrder

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
        col = column
        Me.order = order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim returnVal As Integer = String.Compare(ColumnText(x), ColumnText(y))
        If order = SortOrder.Descending Then returnVal *= -1
        Return returnVal
    End Function

    ' A row that a search is still filling may not have the column yet; it sorts as empty.
    Private Function ColumnText(ByVal row As ListViewItem) As String
        Return If(col < row.SubItems.Count, row.SubItems(col).Text, "")
    End Function
End Class

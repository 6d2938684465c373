''' <summary>
''' Sorts a ListView by the texts of one column, numerically where both texts are numbers.
''' </summary>
Public Class ListViewComparer
    Implements IComparer

    Public SortColumn As Integer = 0
    Public SortOrder As SortOrder = SortOrder.Ascending

    Public Sub New(ByVal lv As ListView)
        lv.ListViewItemSorter = Me
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' While loadCSV fills the list (RefreshListView2), rows are sorted in by name, which need not
        ' be the file's order; loadCSV sorts by the chosen column when it is done.
        If RefreshListView2 Then Return String.Compare(CType(x, ListViewItem).Text, CType(y, ListViewItem).Text)
        Dim a As String = Cell(x)
        Dim b As String = Cell(y)
        Dim result As Integer
        If IsNumeric(a) And IsNumeric(b) Then
            result = CDbl(a).CompareTo(CDbl(b))
        Else
            result = String.Compare(a, b)
        End If
        If SortOrder = SortOrder.Descending Then Return -result
        Return result
    End Function

    ' A row is sorted in as soon as it is added, before its other columns are; a column it does
    ' not have yet counts as empty.
    Private Function Cell(ByVal item As ListViewItem) As String
        If SortColumn < item.SubItems.Count Then Return item.SubItems(SortColumn).Text
        Return ""
    End Function

End Class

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
        Dim a As String = CType(x, ListViewItem).SubItems(SortColumn).Text
        Dim b As String = CType(y, ListViewItem).SubItems(SortColumn).Text
        Dim result As Integer
        If IsNumeric(a) And IsNumeric(b) Then
            result = CDbl(a).CompareTo(CDbl(b))
        Else
            result = String.Compare(a, b)
        End If
        If SortOrder = SortOrder.Descending Then Return -result
        Return result
    End Function

End Class

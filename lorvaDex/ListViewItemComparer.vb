''' <summary>
''' Orders ListView items by the text of one subitem column: ascending when the sort flag is 0,
''' reversed for any other value.
''' </summary>
Friend Class ListViewItemComparer
    Implements IComparer

    Private col As Integer
    Private sort As Integer

    Public Sub New()
        col = 0
        sort = 0
    End Sub

    Public Sub New(ByVal column As Integer, ByVal sortflg As Integer)
        col = column
        sort = sortflg
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        If sort = 0 Then
            Return String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
        End If
        ' Negating the comparison reverses the order for descending sorts.
        Return -String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
    End Function

End Class

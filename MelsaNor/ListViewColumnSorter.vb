''' <summary>
''' Compares two list rows by the text of the sort column, in the order set.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    ''' <summary>
    ''' Index of the sub-item whose text is compared. frmDropZone sends column 1 here as 5, the
    ''' zero-padded byte count.
    ''' </summary>
    Private ColumnToSort As Integer = 0
    Private OrderOfSort As SortOrder = SortOrder.None
    Private ObjectCompare As New CaseInsensitiveComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Text is compared case-insensitively, so "a.txt" and "A.TXT" tie at 0.
        Dim compareResult As Integer = ObjectCompare.Compare(CType(x, ListViewItem).SubItems(ColumnToSort).Text, CType(y, ListViewItem).SubItems(ColumnToSort).Text)
        If OrderOfSort = SortOrder.Ascending Then
            Return compareResult
        ElseIf OrderOfSort = SortOrder.Descending Then
            ' Negation flips each result: "b" against "a" gives 1 ascending and -1 descending.
            Return -compareResult
        End If
        ' With SortOrder.None every pair ties.
        Return 0
    End Function

    Public Property SortColumn() As Integer
        Get
            Return ColumnToSort
        End Get
        Set(ByVal value As Integer)
            ColumnToSort = value
        End Set
    End Property

    Public Property Order() As SortOrder
        Get
            Return OrderOfSort
        End Get
        Set(ByVal value As SortOrder)
            OrderOfSort = value
        End Set
    End Property
End Class

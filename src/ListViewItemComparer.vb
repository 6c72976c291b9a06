''' <summary>
''' Orders ListView items newest first by parsing the chosen column's subitem text as dates; the
''' parameterless constructor uses column 0, the first column.
''' </summary>
Friend Class ListViewItemComparer
    Implements IComparer
    Private col As Integer
    Public Sub New()
        col = 0
    End Sub
    Public Sub New(ByVal column As Integer)
        col = column
    End Sub
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' CDate parses with the current culture and throws if the text is empty or not a date.
        Dim testD1 As Date = CDate(CType(x, ListViewItem).SubItems(col).Text)
        Dim testD2 As Date = CDate(CType(y, ListViewItem).SubItems(col).Text)
        ' The arguments are swapped, so a later date sorts before an earlier one.
        Return Date.Compare(testD2, testD1)
    End Function
End Class

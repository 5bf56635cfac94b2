Option Explicit On
Imports System.Windows.Forms
Imports System.Collections

Class NumericLVSorter
    Implements IComparer
    '	'''''''''''''''''''''''''''''''''''''''''''''''''
    ' Class that defines how items in a listview are sorted
    '
    Overloads Function Compare(ByVal x As Object, _
          ByVal y As Object) As Integer _
          Implements IComparer.Compare
        Dim itemX As ListViewItem = DirectCast(x, ListViewItem)
        Dim itemY As ListViewItem = DirectCast(y, ListViewItem)
        ' Both texts must parse as numbers; they are compared by value, so 2.4 sorts after 2.
        Return CDbl(itemX.SubItems(0).Text).CompareTo(CDbl(itemY.SubItems(0).Text))
    End Function
End Class

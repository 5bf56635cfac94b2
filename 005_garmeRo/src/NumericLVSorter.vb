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
        ' Both texts must parse as numbers; the difference is rounded to Integer, so 2.4 against 2
        ' compares equal.
        Return CDbl(itemX.SubItems(0).Text) - CDbl(itemY.SubItems(0).Text)
    End Function
End Class

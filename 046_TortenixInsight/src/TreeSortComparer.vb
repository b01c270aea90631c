''' <summary>
''' Orders Infragistics tree nodes alphabetically by their Text using String.CompareTo, which is
''' culture-sensitive; an item that is not an UltraTreeNode throws on the cast.
''' </summary>
Public Class TreeSortComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        Dim sort1 As Infragistics.Win.UltraWinTree.UltraTreeNode = CType(x, Infragistics.Win.UltraWinTree.UltraTreeNode)
        Dim sort2 As Infragistics.Win.UltraWinTree.UltraTreeNode = CType(y, Infragistics.Win.UltraWinTree.UltraTreeNode)

        Return (sort1.Text.CompareTo(sort2.Text))
    End Function
End Class

Imports System.Collections.ObjectModel

Namespace Models

    ''' <summary>
    ''' Collection property of a self-tracking entity. Clear removes the items one by one, so the
    ''' entity's fixup handler sees each removal (OldItems) and can record it; an item already in
    ''' the collection is not added twice.
    ''' </summary>
    Public Class TrackableCollection(Of T)
        Inherits ObservableCollection(Of T)

        Protected Overrides Sub ClearItems()
            Dim items As New List(Of T)(Me)
            items.ForEach(Sub(t) Remove(t))
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            If Not Me.Contains(item) Then
                MyBase.InsertItem(index, item)
            End If
        End Sub

    End Class

End Namespace

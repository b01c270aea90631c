Imports System.Runtime.CompilerServices

''' <summary>
''' Append, with which a record card adds the toolbar items of its tabs and finance manager to its
''' own ToolBarItems: each item of Items is added to Target in order.
''' </summary>
Friend Module CollectionAppend

    <Extension>
    Public Sub Append(Of T)(Target As ICollection(Of T), Items As IEnumerable(Of T))
        If Items Is Nothing Then Return
        For Each item As T In Items.ToList()
            Target.Add(item)
        Next
    End Sub

End Module

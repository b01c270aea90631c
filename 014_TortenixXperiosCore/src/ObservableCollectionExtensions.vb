Imports System.Collections.ObjectModel
Public Module ObservableCollectionExtensions
    ''' <summary>Java style interposed generates an easy list of items</summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function Append(Of T)(OrgList As ObservableCollection(Of T), AppendList As ObservableCollection(Of T)) As ObservableCollection(Of T)
        ' Adds to OrgList itself and returns it, so calls can chain. Each item raises its own
        ' change notification.
        For Each Node In AppendList
            OrgList.Add(Node)
        Next
        Return OrgList
    End Function
End Module

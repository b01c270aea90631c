Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Needs a loaded ItemModel whose DataProxy is a GroupMemberProxy. This overload reloads
        ' the record by the item's own primary key.
        Dim DataProxy As GroupMemberProxy = CType(ItemModel.DataProxy, GroupMemberProxy)
        Return Await DataProxy.GetItemAsync(ItemModel.PrimaryKey, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' This overload still takes its proxy from ItemModel, so ItemModel must be set even when
    ''' loading a different ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim DataProxy As GroupMemberProxy = CType(ItemModel.DataProxy, GroupMemberProxy)
        Return Await DataProxy.GetItemAsync(ID, IncludeDependantsMask)
    End Function

End Class

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class StudyMemberViewModel
    ''' <summary>
    ''' Fetch the data model from the server asybnchronously
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Bitmask that identifes other entities that will be included within the data returned by the server</param>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
        Dim ctx As ServerReplyContext
        Dim ItemProxy As New StudyMemberProxy
        ctx = Await TortenixDataSvr.LoadDependantDataAsync(ItemProxy, IncludeDependantsMask)
        ' Linked tables are loaded only when a reply came back and only after the new model is
        ' assigned.
        If ctx Is Nothing Then
            'Operation has been completed asynchronously
            Return Nothing
        End If
        ' Single throws unless the proxy returns exactly one member, so an empty or duplicated
        ' result surfaces as an exception here.
        Me.ItemModel = ItemProxy.StudyMembers.Single
        Await LoadLinkedTablesAsync()
        Return ctx
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ctx As ServerReplyContext
        Dim ItemProxy As New StudyMemberProxy
        ctx = Await TortenixDataSvr.LoadDependantDataAsync(ItemProxy, ID, IncludeDependantsMask)
        If ctx Is Nothing Then
            'Operation has been completed asynchronously
            Return Nothing
        End If
        ' Same rule as the mask-only overload: exactly one member must come back for this ID.
        Me.ItemModel = ItemProxy.StudyMembers.Single
        Await LoadLinkedTablesAsync()
        Return ctx
    End Function


End Class

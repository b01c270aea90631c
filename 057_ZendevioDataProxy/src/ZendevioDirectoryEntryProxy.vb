' Wraps server calls for directory entry models. Each method builds a query string or passes
' models to the inherited list, get or update helpers, and awaits them with ConfigureAwait(False)
' so it does not resume on the captured context. The update methods accept a model's changes only
' after the server reports success, so a failed update leaves change tracking intact for a retry.
Imports Tortenix.Core
Imports Zendevio.Models
Imports System.Threading.Tasks
Imports System.Collections.Generic

Public Class ZendevioDirectoryEntryProxy
    Inherits ZendevioBaseProxy

    Public Sub New()
    End Sub

    Public Sub New(UseUnauthorisedAPIService As Boolean)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub


    Public Async Function GetZendevioDirectoryEntryListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioDirectoryEntryModel))
        ' Booleans and integers interpolate as plain text, for example
        ' "IncludeArchive=True&Offset=20&Take=10".
        Dim Param = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of ZendevioDirectoryEntryModel)("ZendevioDirectoryEntry/GetZendevioDirectoryEntryList", Param).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioDirectoryEntryAsync(ZendevioDirectoryEntry As Guid) As Task(Of ServerModelReplyContext(Of ZendevioDirectoryEntryModel))
        ' The Guid interpolates in its default hyphenated form.
        Dim Param As String = $"ZendevioDirectoryEntry={ZendevioDirectoryEntry}"
        Return Await GetAsync(Of ZendevioDirectoryEntryModel)("ZendevioDirectoryEntry", Param).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The result is a list reply, so callers must handle zero or several entries for one ID.
    ''' </summary>
    Public Async Function GetZendevioDirectoryEntryByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioDirectoryEntryModel))
        Dim Param As String = $"ZendevioID={ZendevioID}"
        Return Await GetListAsync(Of ZendevioDirectoryEntryModel)("ZendevioDirectoryEntry/GetZendevioDirectoryEntryByZendevioID", Param).ConfigureAwait(False)
    End Function

    Public Async Function UpdateZendevioDirectoryEntryAsync(ZendevioDirectoryEntryModel As ZendevioDirectoryEntryModel) As Task(Of ServerReplyContext)
        Dim Reply = Await UpdateAsync(Of ZendevioDirectoryEntryModel)("ZendevioDirectoryEntry", ZendevioDirectoryEntryModel).ConfigureAwait(False)
        If Reply.Success Then ZendevioDirectoryEntryModel.AcceptAllChanges()
        Return Reply
    End Function

    Public Async Function UpdateZendevioDirectoryEntryListAsync(ZendevioDirectoryEntryModels As List(Of ZendevioDirectoryEntryModel)) As Task(Of ServerReplyContext)
        If ZendevioDirectoryEntryModels.Count > 0 Then
            ' Unchanged models are filtered out. If none are left, an empty list is still sent.
            Dim UpdateZendevioDirectoryEntryModels As List(Of ZendevioDirectoryEntryModel) = ZendevioDirectoryEntryModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim Reply = Await UpdateListAsync(Of ZendevioDirectoryEntryModel)("ZendevioDirectoryEntry", UpdateZendevioDirectoryEntryModels).ConfigureAwait(False)
            If Reply.Success Then
                ' Only the models that were sent have their changes accepted.
                For Each m In UpdateZendevioDirectoryEntryModels
                    m.AcceptAllChanges()
                Next
            End If
            Return Reply
        End If
        ' An empty input list skips the server call and returns a newly constructed reply.
        Return New ServerReplyContext
    End Function


End Class

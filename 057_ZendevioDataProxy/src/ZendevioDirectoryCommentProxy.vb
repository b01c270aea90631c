' Wraps the server's comment endpoints, turning each call into a query string or a model payload
' that the base proxy sends and answers with a reply context. Reads return single models or lists.
' Writes accept the models' tracked changes only when the server reports success.
Imports Tortenix.Core
Imports Zendevio.Models
Public Class ZendevioDirectoryCommentProxy : Inherits ZendevioBaseProxy
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The flag is stored on the base proxy; the parameterless constructor leaves the base default
    ''' untouched.
    ''' </summary>
    Public Sub New(UseUnauthorisedAPIService As Boolean)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

    Public Async Function GetZendevioDirectoryCommentListAsync( _
            IncludeArchive As Boolean,
            Offset As Integer,
            Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioDirectoryCommentModel))

        ' For example, True, 0 and 50 give "IncludeArchive=True&Offset=0&Take=50".
        Dim Parameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of ZendevioDirectoryCommentModel)("ZendevioDirectoryComment/GetZendevioDirectoryCommentList", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioDirectoryCommentAsync( _
            ZendevioDirectoryComment As Guid) As Task(Of ServerModelReplyContext(Of ZendevioDirectoryCommentModel))

        Dim Parameters = $"ZendevioDirectoryComment={ZendevioDirectoryComment}"
        Return Await GetAsync(Of ZendevioDirectoryCommentModel)("ZendevioDirectoryComment", Parameters).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioDirectoryCommentByZendevioDirectoryEntryAsync( _
            ZendevioDirectoryEntry As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioDirectoryCommentModel))

        Dim Parameters = $"ZendevioDirectoryEntry={ZendevioDirectoryEntry}"
        Return Await GetListAsync(Of ZendevioDirectoryCommentModel)("ZendevioDirectoryComment/GetZendevioDirectoryCommentByZendevioDirectoryEntry", Parameters).ConfigureAwait(False)
    End Function


    Public Async Function UpdateZendevioDirectoryCommentAsync( _
            ZendevioDirectoryCommentModel As ZendevioDirectoryCommentModel) As Task(Of ServerReplyContext)

        Dim R = Await UpdateAsync("ZendevioDirectoryComment", ZendevioDirectoryCommentModel).ConfigureAwait(False)
        ' Changes are accepted only after success, so a failed save leaves the model still marked
        ' as changed and ready to resend.
        If R.Success Then ZendevioDirectoryCommentModel.AcceptAllChanges()
        Return R
    End Function

    Public Async Function UpdateZendevioDirectoryCommentListAsync( _
            ZendevioDirectoryCommentModels As List(Of ZendevioDirectoryCommentModel)) As Task(Of ServerReplyContext)

        If ZendevioDirectoryCommentModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; a non-empty list with no changes
            ' still makes the call, with an empty list.
            Dim C = (From m In ZendevioDirectoryCommentModels
                     Where m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim R = Await UpdateListAsync("ZendevioDirectoryComment", C).ConfigureAwait(False)
            If R.Success Then
                For Each M In C
                    M.AcceptAllChanges()
                Next
            End If
            Return R
        Else
            ' An empty input makes no server call and returns a newly constructed reply.
            Return New ServerReplyContext
        End If
    End Function


End Class

' Wraps the event evidence endpoints in typed async calls. Each method formats its arguments into
' a query string or passes a model, then hands off to the inherited Get, GetList, Update or
' UpdateList helpers with a route and the UseMaster flag. Update methods clear change tracking
' only after the server reports success.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Public Class EventEvidenceProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey, which the parameterless constructor leaves at the
    ''' base class default.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    Public Async Function GetEventEvidenceListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventEvidenceModel))
        ' Booleans format as True or False, so True, 20, 10 gives
        ' "IncludeArchive=True&Offset=20&Take=10".
        Dim Arguements As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of EventEvidenceModel)("EventEvidence/GetEventEvidenceListAsync", Arguements, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventEvidenceAsync(EventEvidence As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of EventEvidenceModel))
        Dim Arguements As String = String.Format("EventEvidence={0}", EventEvidence)
        ' The single-item route is the bare "EventEvidence", unlike the list routes, which add a
        ' method name.
        Return Await GetAsync(Of EventEvidenceModel)("EventEvidence", Arguements, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetEventEvidenceByEventDelegateAsync(EventDelegate As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventEvidenceModel))
        Dim Arguements As String = String.Format("EventDelegate={0}", EventDelegate)
        Return Await GetListAsync(Of EventEvidenceModel)("EventEvidence/GetEventEvidenceByEventDelegateAsync", Arguements, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateEventEvidenceAsync(EventEvidenceModel As EventEvidenceModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Reply = Await UpdateAsync(Of EventEvidenceModel)("EventEvidence", EventEvidenceModel, UseMaster).ConfigureAwait(False)

        ' On failure the pending changes stay, so a retry sends the same edits again.
        If Reply.Success Then EventEvidenceModel.AcceptAllChanges()

        Return Reply
    End Function

    Public Async Function UpdateEventEvidenceListAsync(EventEvidenceModels As List(Of EventEvidenceModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        If EventEvidenceModels.Count > 0 Then
            ' Unchanged models are dropped; if none changed, an empty list is still sent.
            Dim UploadList = EventEvidenceModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted).ToList()

            Dim Reply = Await UpdateListAsync(Of EventEvidenceModel)("EventEvidence", UploadList, UseMaster).ConfigureAwait(False)

            If Reply.Success Then
                For Each Model In UploadList
                    Model.AcceptAllChanges()
                Next
            End If

            Return Reply
        End If

        ' An empty input skips the server call and returns a new reply context.
        Return New ServerReplyContext
    End Function

End Class

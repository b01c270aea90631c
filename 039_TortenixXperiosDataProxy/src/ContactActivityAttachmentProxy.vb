' Client-side proxy for contact activity attachment records. Each method builds a query string or
' parameter set, then hands it to an inherited request helper with a fixed route and returns the
' server's reply context. Reads return one model, a list, or lookup rows. Writes send models and
' mark them unchanged only when the server reports success. The constructors set the database and
' service flags, and optionally the API key, that those helpers use.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ContactActivityAttachmentProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' With a key, the unauthorised service defaults to True, while the overload taking only
    ''' UseMaster defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    Public Async Function GetContactActivityAttachmentModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ContactActivityAttachmentModel))
        Dim URLParameters As String
        ' Booleans interpolate as True or False, so the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000".
        URLParameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of ContactActivityAttachmentModel)("ContactActivityAttachment/GetContactActivityAttachmentModelList", URLParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityAttachmentModelAsync(ContactActivityAttachment As Guid) As Task(Of ServerModelReplyContext(Of ContactActivityAttachmentModel))
        Dim URLParameters As String
        ' The Guid interpolates in its default hyphenated 36-character form.
        URLParameters = $"ContactActivityAttachment={ContactActivityAttachment}"
        Return Await GetModelAsync(Of ContactActivityAttachmentModel)("ContactActivityAttachment", URLParameters).ConfigureAwait(False)
    End Function

    Public Async Function GetContactActivityAttachmentModelListByContactActivityAsync(ContactActivity As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityAttachmentModel))
        Dim URLParameters As String
        URLParameters = $"ContactActivity={ContactActivity}"
        Return Await GetModelListAsync(Of ContactActivityAttachmentModel)("ContactActivityAttachment/GetContactActivityAttachmentModelListByContactActivity", URLParameters).ConfigureAwait(False)
    End Function

    Public Async Function UpdateContactActivityAttachmentModelAsync(ContactActivityAttachmentModel As ContactActivityAttachmentModel) As Task(Of ServerReplyContext)
        Dim Reply = Await UpdateModelAsync("ContactActivityAttachment", ContactActivityAttachmentModel).ConfigureAwait(False)
        ' On failure the model keeps its pending changes, so it can be sent again.
        If Reply.Success = True Then ContactActivityAttachmentModel.AcceptAllChanges()
        Return Reply
    End Function

    Public Async Function UpdateContactActivityAttachmentModelListAsync(ContactActivityAttachmentModels As List(Of ContactActivityAttachmentModel)) As Task(Of ServerReplyContext)
        ' An empty list sends no request and returns a new reply context.
        If ContactActivityAttachmentModels.Count > 0 Then
            ' Unchanged models are left out; if none changed, an empty list is still sent.
            Dim Records = ContactActivityAttachmentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim Reply = Await UpdateModelListAsync("ContactActivityAttachment", Records).ConfigureAwait(False)
            If Reply.Success Then
                ' Only the sent records are accepted, never the skipped ones.
                For Each m In Records
                    m.AcceptAllChanges()
                Next
            End If
            Return Reply
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The lookup rows of the attachments that are not deleted, by name; Predicate (as
    ''' "ContactActivityAttachment = '...'" or "AttachmentName like '...%'") filters them on the server.
    ''' </summary>
    Public Async Function ContactActivityAttachmentLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKContactActivityAttachmentModel))
        ' The predicate travels as a parameter value; the empty default adds no filter of its own
        ' here.
        Dim Params As New Dictionary(Of String, SQLParamModel) From {{"Predicate", New SQLParamModel(Predicate)}}
        Dim Reply = Await GetLookupListAsync(Of LKContactActivityAttachmentModel)("ContactActivityAttachment", Params).ConfigureAwait(False)
        ' The list reply is copied into a lookup reply; on failure only the error context is
        ' carried over.
        Dim LKReply As New ServerLKModelListReplyContext(Of LKContactActivityAttachmentModel)
        If Reply.Success Then
            LKReply.ModelList = Reply.ModelList
        Else
            LKReply.SetError(Reply.ErrorContext)
        End If
        Return LKReply
    End Function

End Class

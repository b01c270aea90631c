' Wraps server calls for QnA document answer records. Each method builds a key=value post string
' joined by ampersands and passes it, with a route and the UseMaster flag, to an inherited helper,
' then returns that helper's reply context. The update methods send models and accept their
' pending changes only when the reply reports success, which clears their change tracking. The
' second constructor sets the inherited APIKey before any call is made.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Public Class QnADocumentAnswerProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property; the parameterless constructor does not set
    ''' it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    Public Async Function GetQnADocumentAnswerListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of QnADocumentAnswerModel))
        ' Booleans format as True or False, so the third page of ten archived items gives
        ' IncludeArchive=True&Offset=20&Take=10.
        Dim PostData As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of QnADocumentAnswerModel)("QnADocumentAnswer/GetQnADocumentAnswerListAsync", PostData, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetQnADocumentAnswerAsync(ByVal QnADocumentAnswer As Guid, ByVal QnADocumentAnswerDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of QnADocumentAnswerModel))
        ' Guids format with hyphens through String.Format; the mask is sent as its plain integer
        ' value.
        Dim PostData As String = String.Format("QnADocumentAnswer={0}&QnADocumentAnswerDependantsMask={1}", QnADocumentAnswer, QnADocumentAnswerDependantsMask)
        ' Passes the bare resource name as the route, as UpdateAsync does, rather than an action
        ' path like the list methods.
        Return Await GetAsync(Of QnADocumentAnswerModel)("QnADocumentAnswer", PostData, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetQnADocumentAnswerByQnADocumentAsync(ByVal QnADocument As Guid, ByVal QnADocumentAnswerDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of QnADocumentAnswerModel))
        Dim PostData As String = String.Format("QnADocument={0}&QnADocumentAnswerDependantsMask={1}", QnADocument, QnADocumentAnswerDependantsMask)
        Return Await GetListAsync(Of QnADocumentAnswerModel)("QnADocumentAnswer/GetQnADocumentAnswerByQnADocumentAsync", PostData, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetQnADocumentAnswerAnswerAsync(ByVal QnADocumentAnswer As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim PostData As String = "QnADocumentAnswer=" & QnADocumentAnswer.ToString
        ' Returns a single string in an object reply rather than a model.
        Return Await GetObjectAsync(Of String)("QnADocumentAnswer/GetQnADocumentAnswerAnswerAsync", PostData, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateQnADocumentAnswerAsync(ByVal QnADocumentAnswerModel As QnADocumentAnswerModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext = Await UpdateAsync("QnADocumentAnswer", QnADocumentAnswerModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only on success, so a model that failed to save stays marked as
        ' changed and can be sent again.
        If rc.Success Then QnADocumentAnswerModel.AcceptAllChanges()
        Return rc
    End Function

    Public Async Function UpdateQnADocumentAnswerListAsync(ByVal QnADocumentAnswerModels As List(Of QnADocumentAnswerModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If QnADocumentAnswerModels.Count > 0 Then
            ' Sends only added, modified or deleted models. If none are changed, an empty list is
            ' still sent.
            Dim ChangedModels As List(Of QnADocumentAnswerModel) = QnADocumentAnswerModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim rc As ServerReplyContext = Await UpdateListAsync("QnADocumentAnswer", ChangedModels, UseMaster).ConfigureAwait(False)
            If rc.Success Then
                ' Only the models that were sent are accepted; unchanged ones are left as they
                ' are.
                For Each m As QnADocumentAnswerModel In ChangedModels
                    m.AcceptAllChanges()
                Next
            End If
            Return rc
        Else
            ' An empty input list makes no server call and returns a newly constructed reply
            ' context.
            Return New ServerReplyContext
        End If
    End Function


End Class

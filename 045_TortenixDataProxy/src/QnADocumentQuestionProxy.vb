' Sends the question records of a QnA document to and from the server through the inherited base
' proxy's list, single and update helpers. Read methods build a query string and pass it with a
' route and the UseMaster flag. Update methods send models and clear their change tracking with
' AcceptAllChanges only when the reply reports success, so a failed call leaves them marked as
' changed.
Imports Tortenix.Core
Imports Tortenix.Models
Public Class QnADocumentQuestionProxy
    Inherits TortenixBaseProxy

    Public Sub New()

    End Sub

    Public Sub New(ByVal APIKey As String)
        ' Stores the key on the base proxy, where the inherited helpers can use it for later
        ' calls.
        MyBase.APIKey = APIKey
    End Sub

    Public Async Function GetQnADocumentQuestionListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of QnADocumentQuestionModel))
        Dim replyContext As ServerModelListReplyContext(Of QnADocumentQuestionModel)
        Dim Params As String
        ' Values are formatted straight into the string, so True, 20, 10 gives
        ' "IncludeArchive=True&Offset=20&Take=10".
        Params = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        replyContext = Await MyBase.GetListAsync(Of QnADocumentQuestionModel)("QnADocumentQuestion/GetQnADocumentQuestionListAsync", Params, UseMaster).ConfigureAwait(False)

        Return replyContext
    End Function

    Public Async Function GetQnADocumentQuestionAsync(ByVal QnADocumentQuestion As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of QnADocumentQuestionModel))
        Dim replyContext As ServerModelReplyContext(Of QnADocumentQuestionModel)
        Dim Params As String
        Params = String.Format("QnADocumentQuestion={0}", QnADocumentQuestion)
        ' This single-record fetch uses the bare route, while the list fetches append a method
        ' name to it.
        replyContext = Await MyBase.GetAsync(Of QnADocumentQuestionModel)("QnADocumentQuestion", Params, UseMaster).ConfigureAwait(False)
        Return replyContext
    End Function

    Public Async Function GetQnADocumentQuestionByQnADocumentAnswerAsync(ByVal QnADocumentAnswer As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of QnADocumentQuestionModel))
        Dim replyContext As ServerModelListReplyContext(Of QnADocumentQuestionModel)
        Dim Params As String
        Params = String.Format("QnADocumentAnswer={0}", QnADocumentAnswer)
        replyContext = Await MyBase.GetListAsync(Of QnADocumentQuestionModel)("QnADocumentQuestion/GetQnADocumentQuestionByQnADocumentAnswerAsync", Params, UseMaster).ConfigureAwait(False)

        Return replyContext
    End Function

    Public Async Function UpdateQnADocumentQuestionAsync(ByVal QnADocumentQuestionModel As QnADocumentQuestionModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext
        replyContext = Await MyBase.UpdateAsync(Of QnADocumentQuestionModel)("QnADocumentQuestion", QnADocumentQuestionModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is kept on failure so the model still reads as modified and can be sent
        ' again.
        If replyContext.Success Then
            QnADocumentQuestionModel.AcceptAllChanges()
        End If
        Return replyContext
    End Function

    Public Async Function UpdateQnADocumentQuestionListAsync(ByVal QnADocumentQuestionModels As List(Of QnADocumentQuestionModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext
        ' An empty input makes no server call and returns a default reply context.
        If QnADocumentQuestionModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none qualify, an empty list
            ' still goes to the server.
            Dim UpdateList As List(Of QnADocumentQuestionModel) = (From m In QnADocumentQuestionModels Where (m.IsAddedOrModified()) Or m.IsDeleted()).ToList
            replyContext = Await MyBase.UpdateListAsync(Of QnADocumentQuestionModel)("QnADocumentQuestion", UpdateList, UseMaster).ConfigureAwait(False)
            If replyContext.Success Then
                ' Only the models that were sent have their changes accepted.
                For Each m As QnADocumentQuestionModel In UpdateList
                    m.AcceptAllChanges()
                Next
            End If
        Else
            replyContext = New ServerReplyContext
        End If
        Return replyContext
    End Function

End Class

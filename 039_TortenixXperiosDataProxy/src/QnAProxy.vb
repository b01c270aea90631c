' Wraps the server's QnA endpoints in typed async calls. Read calls build a key=value parameter
' string and pass it with a "QnA/..." route to the inherited GetObjectListAsync. Publishing goes
' through the inherited PostAsync, while list updates go through UpdateObjectListAsync in this
' class.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class QnAProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB still runs the base parameterless constructor implicitly before APIKey is assigned.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Assistant Answers"
    Public Async Function AskQuestionAsync(QuestionText As String, CustomerID As String, ContactCategory As Integer) As Task(Of ServerObjectListReplyContext(Of QNAAnswer))
        ' For example, "hi", "c1" and 3 give "QuestionText=hi&CustomerID=c1&ContactCategory=3",
        ' with values inserted exactly as passed.
        Dim parstring As String = "QuestionText={0}&CustomerID={1}&ContactCategory={2}"
        parstring = String.Format(parstring, QuestionText, CustomerID, ContactCategory)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await GetObjectListAsync(Of QNAAnswer)("QnA/AskQuestion", parstring).ConfigureAwait(False)
    End Function

    Public Async Function AskAIQuestionAsync(Question As String, IndexName As String) As Task(Of ServerObjectListReplyContext(Of QNAAnswer))
        Dim parstring As String = "Question={0}&IndexName={1}"
        parstring = String.Format(parstring, Question, IndexName)
        Return Await GetObjectListAsync(Of QNAAnswer)("QnA/AskAIQuestion", parstring).ConfigureAwait(False)
    End Function


    Public Async Function GetKBAsync(CustomerID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectListReplyContext(Of QnAModel))
        Dim parstring As String = "CustomerID={0}&UseMaster={1}"
        ' The Guid is formatted with hyphens and the Boolean as "True" or "False", giving
        ' "UseMaster=False" by default.
        parstring = String.Format(parstring, CustomerID.ToString(), UseMaster)
        Return Await GetObjectListAsync(Of QnAModel)("QnA/GetKB", parstring).ConfigureAwait(False)
    End Function

    Public Async Function UpdateKBAsync(QnAModels As List(Of QNAUpdateModel)) As Task(Of ServerReplyContext)
        ' The reply comes from UpdateObjectListAsync declared below, not from a base helper.
        Return Await UpdateObjectListAsync(Of QNAUpdateModel)("QnA/UpdateQnAList", QnAModels).ConfigureAwait(False)
    End Function

    Public Async Function PublishAsync() As Task(Of ServerReplyContext)
        Return Await PostAsync("QnA/Publish", "").ConfigureAwait(False)
    End Function
#End Region

    Protected Friend Async Function UpdateObjectListAsync(Of T)(Api As String, ModelList As List(Of T)) As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

End Class

Imports System.Text.Json

''' <summary>
''' The client of a data server controller's action that a view model names itself (the pupil
''' activity list's withdrawal posts "WithdrawContactFromActivity" to the contact controller through
''' RootViewModel.WebProxy, PupilActivityViewModelCollection.WithdrawalPupilActivityAsync).
''' </summary>
Public Class WebControllerProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Posts the record (its kind named in the query, as "TuitionApplicant") with the posting that
    ''' goes with it (Nothing when none) to "{Controller}/{Action}"; the reply's WebResult is the record
    ''' as the server stores it, of the record's own type. T is the kind of record the action belongs
    ''' to (the activity's).
    ''' </summary>
    Public Async Function PostAsync(Of T)(Controller As String, Action As String, Model As IBaseModel, Transaction As Object) As Task(Of ServerReplyContext)
        Dim ModelType = Model.GetType()
        Dim Reply = Await PostObjectAndGetObjectAsync(Of JsonElement)($"{Controller}/{Action}", "Model=" & ModelType.Name.Substring(0, ModelType.Name.Length - "Model".Length),
                                                                      New Dictionary(Of String, Object) From {{"Model", Model}, {"Transaction", Transaction}})
        If Reply.Success AndAlso Reply.ReplyObject.ValueKind = JsonValueKind.Object Then Reply.WebResult = JsonSerializer.Deserialize(Reply.ReplyObject.GetRawText(), ModelType, JsonSerializerOptions)
        Return Reply
    End Function

End Class

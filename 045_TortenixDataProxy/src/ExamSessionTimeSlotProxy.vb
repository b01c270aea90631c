' Client proxy for exam session time slot records: each method builds a query string or takes
' models and hands them to the inherited GetAsync, GetListAsync, UpdateAsync or UpdateListAsync
' helpers of TortenixBaseProxy. UseMaster is passed through unchanged. The update methods call
' AcceptAllChanges on the models only after the server reports success, so models stay marked as
' changed when a save fails.
Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Models

Public Class ExamSessionTimeSlotProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' The parameterless base constructor runs implicitly first, then the key is stored on the base
    ''' proxy.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.APIKey = APIKey
    End Sub

    Public Async Function GetExamSessionTimeSlotListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionTimeSlotModel))
        ' Values are interpolated without URL encoding, and a Boolean prints as True or False; for
        ' example true, 20 and 10 give "IncludeArchive=True&Offset=20&Take=10".
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of ExamSessionTimeSlotModel)("ExamSessionTimeSlot/GetExamSessionTimeSlotListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionTimeSlotAsync(ExamSessionTimeSlot As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ExamSessionTimeSlotModel))
        ' A Guid prints in its hyphenated 36-character form, and this call uses the bare resource
        ' path rather than a named action.
        Dim Parameters As String = $"ExamSessionTimeSlot={ExamSessionTimeSlot}"
        Return Await GetAsync(Of ExamSessionTimeSlotModel)("ExamSessionTimeSlot", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionTimeSlotByExamSessionAsync(ExamSession As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionTimeSlotModel))
        Dim Parameters As String = $"ExamSession={ExamSession}"
        Return Await GetListAsync(Of ExamSessionTimeSlotModel)("ExamSessionTimeSlot/GetExamSessionTimeSlotByExamSessionAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionTimeSlotByExamSessionApplicantAsync(ExamSessionApplicant As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionTimeSlotModel))
        Dim Parameters As String = $"ExamSessionApplicant={ExamSessionApplicant}"
        Return Await GetListAsync(Of ExamSessionTimeSlotModel)("ExamSessionTimeSlot/GetExamSessionTimeSlotByExamSessionApplicantAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function UpdateExamSessionTimeSlotAsync(ExamSessionTimeSlotModel As ExamSessionTimeSlotModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = Await UpdateAsync("ExamSessionTimeSlot", ExamSessionTimeSlotModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only on success, so a failed update leaves the model's change state
        ' intact for a retry.
        If ReplyContext.Success Then ExamSessionTimeSlotModel.AcceptAllChanges()
        Return ReplyContext
    End Function

    Public Async Function UpdateExamSessionTimeSlotListAsync(ExamSessionTimeSlotModels As List(Of ExamSessionTimeSlotModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty input list makes no server call and returns a new default reply context.
        If ExamSessionTimeSlotModels.Count > 0 Then
            ' Unchanged models are filtered out; if none changed, an empty list is still sent.
            Dim UpdatedEntites As List(Of ExamSessionTimeSlotModel) = (From m As ExamSessionTimeSlotModel In ExamSessionTimeSlotModels Where m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim ReplyContext As ServerReplyContext = Await UpdateListAsync("ExamSessionTimeSlot", UpdatedEntites, UseMaster).ConfigureAwait(False)
            If ReplyContext.Success Then
                ' Only the models actually sent have their changes accepted.
                For Each Model In UpdatedEntites
                    Model.AcceptAllChanges()
                Next
            End If
            Return ReplyContext
        Else
            Return New ServerReplyContext
        End If
    End Function

End Class

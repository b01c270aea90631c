' Client-side proxy for TeachingContractYearAllowance records: each method builds an endpoint path
' and query string and passes them to the inherited generic GetModelListAsync, GetModelAsync,
' UpdateModelListAsync or UpdateModelAsync helpers. The constructors only set the API key, the
' master-database flag and the unauthorised-service flag kept on the base class. The update
' methods send changed models and call AcceptAllChanges only after a successful reply, so models
' keep their pending state when a save fails. Every await uses ConfigureAwait(False), so
' continuations do not resume on the caller's synchronization context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeachingContractYearAllowanceProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' In this overload UseUnauthorisedAPIService defaults to True, while the Boolean-only overload
    ''' below defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is assigned here, so the base class keeps whatever key value it already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    Public Async Function UpdateTeachingContractYearAllowanceModelListAsync(TeachingContractYearAllowanceModels As List(Of TeachingContractYearAllowanceModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a fresh ServerReplyContext without contacting the server. A
        ' Nothing list throws here on Count.
        If TeachingContractYearAllowanceModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If every model is unchanged, an
            ' empty list is still posted.
            Dim updateList As List(Of TeachingContractYearAllowanceModel) = TeachingContractYearAllowanceModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim result As ServerReplyContext = Await UpdateModelListAsync(Of TeachingContractYearAllowanceModel)("TeachingContractYearAllowance", updateList).ConfigureAwait(False)
            ' Changes are accepted only on success and only for the models that were sent, so a
            ' failed save can be retried with the same list.
            If result.Success Then
                For Each model In updateList
                    model.AcceptAllChanges()
                Next
            End If
            Return result
        Else
            Return New ServerReplyContext()
        End If
    End Function

    Public Async Function GetTeachingContractYearAllowanceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TeachingContractYearAllowanceModel))
        ' With the defaults this yields "IncludeArchive=False&Offset=0&Take=10000". Offset and
        ' Take page through the results.
        Dim QueryString = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of TeachingContractYearAllowanceModel)("TeachingContractYearAllowance/GetTeachingContractYearAllowanceModelList", QueryString).ConfigureAwait(False)
    End Function

    Public Async Function GetTeachingContractYearAllowanceModelAsync(TeachingContractYearAllowance As Guid) As Task(Of ServerModelReplyContext(Of TeachingContractYearAllowanceModel))
        ' The Guid is interpolated in its default hyphenated form. This call uses the bare entity
        ' path with no action segment, unlike the list queries.
        Dim QueryString = $"TeachingContractYearAllowance={TeachingContractYearAllowance}"
        Return Await GetModelAsync(Of TeachingContractYearAllowanceModel)("TeachingContractYearAllowance", QueryString).ConfigureAwait(False)
    End Function


    Public Async Function GetTeachingContractYearAllowanceModelListByAllowanceAsync(Allowance As Guid) As Task(Of ServerModelListReplyContext(Of TeachingContractYearAllowanceModel))
        Dim QueryString = $"Allowance={Allowance}"
        Return Await GetModelListAsync(Of TeachingContractYearAllowanceModel)("TeachingContractYearAllowance/GetTeachingContractYearAllowanceModelListByAllowance", QueryString).ConfigureAwait(False)
    End Function


    Public Async Function GetTeachingContractYearAllowanceModelListByTeachingContractAsync(TeachingContract As Guid) As Task(Of ServerModelListReplyContext(Of TeachingContractYearAllowanceModel))
        Dim QueryString = $"TeachingContract={TeachingContract}"
        Return Await GetModelListAsync(Of TeachingContractYearAllowanceModel)("TeachingContractYearAllowance/GetTeachingContractYearAllowanceModelListByTeachingContract", QueryString).ConfigureAwait(False)
    End Function


    Public Async Function GetTeachingContractYearAllowanceModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TeachingContractYearAllowanceModel))
        Dim QueryString = $"AcademicYear={AcademicYear}"
        Return Await GetModelListAsync(Of TeachingContractYearAllowanceModel)("TeachingContractYearAllowance/GetTeachingContractYearAllowanceModelListByAcademicYear", QueryString).ConfigureAwait(False)
    End Function


    Public Async Function GetTeachingContractYearAllowanceModelListByTeachingContractAcademicYearAsync(TeachingContract As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TeachingContractYearAllowanceModel))
        ' Both keys are sent together, so the filter narrows to one contract within one academic
        ' year.
        Dim QueryString = $"TeachingContract={TeachingContract}&AcademicYear={AcademicYear}"
        Return Await GetModelListAsync(Of TeachingContractYearAllowanceModel)("TeachingContractYearAllowance/GetTeachingContractYearAllowanceModelListByTeachingContractAcademicYear", QueryString).ConfigureAwait(False)
    End Function


    Public Async Function UpdateTeachingContractYearAllowanceModelAsync(TeachingContractYearAllowanceModel As TeachingContractYearAllowanceModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of TeachingContractYearAllowanceModel)("TeachingContractYearAllowance", TeachingContractYearAllowanceModel).ConfigureAwait(False)
        ' The reply is returned whether or not it succeeded, and only success clears the model's
        ' change tracking.
        If reply.Success Then TeachingContractYearAllowanceModel.AcceptAllChanges()
        Return reply
End Function
End Class

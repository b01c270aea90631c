Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Client-side access to ApplicationEvidence records through the web API, in the form of the other record
''' proxies (AuditionApplicantItemProxy): one record by its key, lists by each link the view models
''' read, and updates of one record or a list.
''' </summary>
Public Class ApplicationEvidenceProxy
Inherits TortenixBaseProxy

    Public Sub New()
    End Sub
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    Public Async Function GetApplicationEvidenceAsync(ApplicationEvidence As Guid) As Threading.Tasks.Task(Of ServerModelReplyContext(Of ApplicationEvidenceModel))
        Dim webAPICall As String = String.Format("ApplicationEvidence={0}", ApplicationEvidence)
        Return Await GetModelAsync(Of ApplicationEvidenceModel)("ApplicationEvidence", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationEvidenceListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationEvidenceModel))
        Dim webAPICall As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of ApplicationEvidenceModel)("ApplicationEvidence/GetApplicationEvidenceModelList", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationEvidenceByApplicationLineAsync(ApplicationLine As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationEvidenceModel))
        Dim webAPICall As String = String.Format("ApplicationLine={0}", ApplicationLine)
        Return Await GetModelListAsync(Of ApplicationEvidenceModel)("ApplicationEvidence/GetApplicationEvidenceModelListByApplicationLine", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Change tracking is accepted only after the server reports success.
    ''' </summary>
    Public Async Function UpdateApplicationEvidenceAsync(ApplicationEvidenceModel As ApplicationEvidenceModel) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of ApplicationEvidenceModel)("ApplicationEvidence", ApplicationEvidenceModel).ConfigureAwait(False)
        If reply.Success Then ApplicationEvidenceModel.AcceptAllChanges()
        Return reply
    End Function
    ''' <summary>
    ''' Only added, modified or deleted models are sent; they accept their changes on success.
    ''' </summary>
    Public Async Function UpdateApplicationEvidenceListAsync(ApplicationEvidenceModels As List(Of ApplicationEvidenceModel)) As Threading.Tasks.Task(Of ServerReplyContext)
        If ApplicationEvidenceModels.Count > 0 Then
            Dim listToSend As List(Of ApplicationEvidenceModel) = ApplicationEvidenceModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim reply As ServerReplyContext = Await UpdateModelListAsync(Of ApplicationEvidenceModel)("ApplicationEvidence", listToSend).ConfigureAwait(False)
            If reply.Success Then
                For Each m As ApplicationEvidenceModel In listToSend
                    m.AcceptAllChanges()
                Next
            End If
            Return reply
        End If
        Return New ServerReplyContext
    End Function

End Class

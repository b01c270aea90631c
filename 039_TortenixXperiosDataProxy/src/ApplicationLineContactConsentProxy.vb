Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Client-side access to ApplicationLineContactConsent records through the web API, in the form of the other record
''' proxies (AuditionApplicantItemProxy): one record by its key, lists by each link the view models
''' read, and updates of one record or a list.
''' </summary>
Public Class ApplicationLineContactConsentProxy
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
    Public Async Function GetApplicationLineContactConsentAsync(ApplicationLineContactConsent As Guid) As Threading.Tasks.Task(Of ServerModelReplyContext(Of ApplicationLineContactConsentModel))
        Dim webAPICall As String = String.Format("ApplicationLineContactConsent={0}", ApplicationLineContactConsent)
        Return Await GetModelAsync(Of ApplicationLineContactConsentModel)("ApplicationLineContactConsent", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineContactConsentListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineContactConsentModel))
        Dim webAPICall As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of ApplicationLineContactConsentModel)("ApplicationLineContactConsent/GetApplicationLineContactConsentModelList", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineContactConsentByApplicationLineAsync(ApplicationLine As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationLineContactConsentModel))
        Dim webAPICall As String = String.Format("ApplicationLine={0}", ApplicationLine)
        Return Await GetModelListAsync(Of ApplicationLineContactConsentModel)("ApplicationLineContactConsent/GetApplicationLineContactConsentModelListByApplicationLine", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Change tracking is accepted only after the server reports success.
    ''' </summary>
    Public Async Function UpdateApplicationLineContactConsentAsync(ApplicationLineContactConsentModel As ApplicationLineContactConsentModel) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of ApplicationLineContactConsentModel)("ApplicationLineContactConsent", ApplicationLineContactConsentModel).ConfigureAwait(False)
        If reply.Success Then ApplicationLineContactConsentModel.AcceptAllChanges()
        Return reply
    End Function
    ''' <summary>
    ''' Only added, modified or deleted models are sent; they accept their changes on success.
    ''' </summary>
    Public Async Function UpdateApplicationLineContactConsentListAsync(ApplicationLineContactConsentModels As List(Of ApplicationLineContactConsentModel)) As Threading.Tasks.Task(Of ServerReplyContext)
        If ApplicationLineContactConsentModels.Count > 0 Then
            Dim listToSend As List(Of ApplicationLineContactConsentModel) = ApplicationLineContactConsentModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim reply As ServerReplyContext = Await UpdateModelListAsync(Of ApplicationLineContactConsentModel)("ApplicationLineContactConsent", listToSend).ConfigureAwait(False)
            If reply.Success Then
                For Each m As ApplicationLineContactConsentModel In listToSend
                    m.AcceptAllChanges()
                Next
            End If
            Return reply
        End If
        Return New ServerReplyContext
    End Function

End Class

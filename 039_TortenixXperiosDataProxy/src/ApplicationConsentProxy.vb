Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Client-side access to ApplicationConsent records through the web API, in the form of the other record
''' proxies (AuditionApplicantItemProxy): one record by its key, lists by each link the view models
''' read, and updates of one record or a list.
''' </summary>
Public Class ApplicationConsentProxy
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
    Public Async Function GetApplicationConsentAsync(ApplicationConsent As Guid) As Threading.Tasks.Task(Of ServerModelReplyContext(Of ApplicationConsentModel))
        Dim webAPICall As String = String.Format("ApplicationConsent={0}", ApplicationConsent)
        Return Await GetModelAsync(Of ApplicationConsentModel)("ApplicationConsent", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationConsentListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationConsentModel))
        Dim webAPICall As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of ApplicationConsentModel)("ApplicationConsent/GetApplicationConsentModelList", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationConsentByApplicationIDAsync(ApplicationID As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationConsentModel))
        Dim webAPICall As String = String.Format("ApplicationID={0}", ApplicationID)
        Return Await GetModelListAsync(Of ApplicationConsentModel)("ApplicationConsent/GetApplicationConsentModelListByApplicationID", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationConsentByApplicationLineAsync(ApplicationLine As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationConsentModel))
        Dim webAPICall As String = String.Format("ApplicationLine={0}", ApplicationLine)
        Return Await GetModelListAsync(Of ApplicationConsentModel)("ApplicationConsent/GetApplicationConsentModelListByApplicationLine", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationConsentByRequestConnectionIDAsync(RequestConnectionID As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationConsentModel))
        Dim webAPICall As String = String.Format("RequestConnectionID={0}", RequestConnectionID)
        Return Await GetModelListAsync(Of ApplicationConsentModel)("ApplicationConsent/GetApplicationConsentModelListByRequestConnectionID", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Change tracking is accepted only after the server reports success.
    ''' </summary>
    Public Async Function UpdateApplicationConsentAsync(ApplicationConsentModel As ApplicationConsentModel) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of ApplicationConsentModel)("ApplicationConsent", ApplicationConsentModel).ConfigureAwait(False)
        If reply.Success Then ApplicationConsentModel.AcceptAllChanges()
        Return reply
    End Function
    ''' <summary>
    ''' Only added, modified or deleted models are sent; they accept their changes on success.
    ''' </summary>
    Public Async Function UpdateApplicationConsentListAsync(ApplicationConsentModels As List(Of ApplicationConsentModel)) As Threading.Tasks.Task(Of ServerReplyContext)
        If ApplicationConsentModels.Count > 0 Then
            Dim listToSend As List(Of ApplicationConsentModel) = ApplicationConsentModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim reply As ServerReplyContext = Await UpdateModelListAsync(Of ApplicationConsentModel)("ApplicationConsent", listToSend).ConfigureAwait(False)
            If reply.Success Then
                For Each m As ApplicationConsentModel In listToSend
                    m.AcceptAllChanges()
                Next
            End If
            Return reply
        End If
        Return New ServerReplyContext
    End Function

End Class

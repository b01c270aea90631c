' Wraps the server's PortalTracking endpoints. Each method formats a query string of name=value
' pairs and passes it with a route to a base-class request helper, returning the typed reply. Read
' methods only build parameters. Update methods send models and, on a successful reply, call
' AcceptAllChanges so the models stop reporting pending edits. Two of the constructors set the
' base-class flags for API key, master database and unauthorised service.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class PortalTrackingProxy
    Inherits Tortenix.Xperios.DataProxy.TortenixBaseProxy

    Public Overloads Async Function InsertRecordAndUpdatePreviousDurationAsync(ZendevioID As Guid, SessionID As String, PageUrl As String) As Task(Of ServerModelListReplyContext(Of PortalTracking_InsertRecordAndUpdatePreviousDurationModel))
        ' String values go through Uri.EscapeDataString with Nothing replaced by an empty string,
        ' so an & or = inside a page URL cannot split the query; the Guid is formatted directly.
        Dim Params As String = String.Format("ZendevioID={0}&SessionID={1}&PageUrl={2}", ZendevioID, Uri.EscapeDataString(If(SessionID, "")), Uri.EscapeDataString(If(PageUrl, "")))
        Return Await GetModelListAsync(Of PortalTracking_InsertRecordAndUpdatePreviousDurationModel)("PortalTracking/InsertRecordAndUpdatePreviousDuration", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The defaults fetch up to 10000 rows from offset 0 with archived rows excluded, and the
    ''' Boolean is formatted as True or False.
    ''' </summary>
    Public Overloads Async Function GetPortalTrackingModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of PortalTrackingModel))
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of PortalTrackingModel)("PortalTracking/GetPortalTrackingModelList", Params).ConfigureAwait(False)
    End Function

    Public Overloads Async Function GetPortalTrackingModelAsync(PortalTracking As Guid) As Task(Of ServerModelReplyContext(Of PortalTrackingModel))
        Dim Params As String = String.Format("PortalTracking={0}", PortalTracking)
        ' Uses the bare "PortalTracking" route with GetModelAsync, unlike the list methods, which
        ' use action-specific routes.
        Return Await GetModelAsync(Of PortalTrackingModel)("PortalTracking", Params).ConfigureAwait(False)
    End Function

    Public Overloads Async Function GetPortalTrackingModelListBySchoolbleIDAsync(SchoolbleID As Guid?) As Task(Of ServerModelListReplyContext(Of PortalTrackingModel))
        ' A Nothing SchoolbleID formats as an empty value, giving "SchoolbleID=".
        Dim Params As String = String.Format("SchoolbleID={0}", SchoolbleID)
        Return Await GetModelListAsync(Of PortalTrackingModel)("PortalTracking/GetPortalTrackingModelListBySchoolbleID", Params).ConfigureAwait(False)
    End Function

    Public Overloads Async Function GetPortalTrackingModelListByIPAddressAsync(IPAddress As String) As Task(Of ServerModelListReplyContext(Of PortalTrackingModel))
        Dim Params As String = String.Format("IPAddress={0}", Uri.EscapeDataString(If(IPAddress, "")))
        Return Await GetModelListAsync(Of PortalTrackingModel)("PortalTracking/GetPortalTrackingModelListByIPAddress", Params).ConfigureAwait(False)
    End Function

    Public Overloads Async Function UpdatePortalTrackingModelAsync(PortalTrackingModel As PortalTrackingModel) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateModelAsync("PortalTracking", PortalTrackingModel).ConfigureAwait(False)
        ' Changes are accepted only after a successful reply, so a failed update leaves the model
        ' still marked as modified for a retry.
        If Reply.Success Then PortalTrackingModel.AcceptAllChanges()
        Return Reply
    End Function

    Public Overloads Async Function UpdatePortalTrackingModelListAsync(PortalTrackingModels As List(Of PortalTrackingModel)) As Task(Of ServerReplyContext)
        If PortalTrackingModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, so 5 models with 2 edited send 2.
            ' If none changed, an empty list is still sent.
            Dim ModifiedModels As List(Of PortalTrackingModel) = PortalTrackingModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim Reply As ServerReplyContext = Await UpdateModelListAsync("PortalTracking", ModifiedModels).ConfigureAwait(False)
            If Reply.Success Then
                For Each ModifiedModel As PortalTrackingModel In ModifiedModels
                    ModifiedModel.AcceptAllChanges()
                Next
            End If
            Return Reply
        End If
        ' An empty input list makes no request and returns a default reply.
        Return New ServerReplyContext()
    End Function

    Public Sub New()
    End Sub

    ''' <summary>
    ''' This constructor defaults UseUnauthorisedAPIService to True, whereas the UseMaster-only
    ''' constructor defaults it to False.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
        MyBase.APIKey = APIKey
    End Sub

    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
    End Sub
End Class

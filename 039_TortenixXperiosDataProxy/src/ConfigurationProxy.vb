' Wraps the Configuration endpoints of a remote API as async calls. Each call builds a form-style
' parameter string and passes it, with a route, to an inherited helper that returns a reply
' context: GetModelListAsync, GetObjectAsync, GetModelAsync, UpdateModelAsync or PostAsync.
' Constructors set the inherited service, master-database and API-key settings before any call is
' made. The lookup methods build on GetModelAsync: one wraps the single configuration record in a
' one-item list, and the other filters that list by id. Most awaits use ConfigureAwait(False), so
' their continuations need not resume on the caller's context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' a class that provides methods to access the Configurations web methods through an API endpoint.
''' </summary>
Public Class ConfigurationProxy
    Inherits TortenixBaseProxy

#Region "  Constructors  "
    ''' <summary>
    ''' Sets nothing, so the inherited service flag, database flag and key keep their base values.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Here the unauthorised service defaults to True, while the Boolean-only overload below
    ''' defaults it to False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Sets no API key, so callers relying on this overload get the base key value.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "PROXY CALLS INTO DATACALLS"

    ' GetModelListAsync<Object>

    Public Async Function CheckSecurityProtocolsAsync(ByVal [User] As Guid, ByVal [EntityType] As Integer, ByVal [EntityID] As Guid, ByVal [SecurityMode] As Integer, ByVal [SecurityContext] As Integer) As Task(Of ServerModelListReplyContext(Of Configuration_CheckSecurityProtocolsModel))
        ' Pairs are joined with & in a fixed order; Guids format with hyphens, for example
        ' User=00000000-0000-0000-0000-000000000000.
        Dim postparams As String = String.Format("User={0}&EntityType={1}&EntityID={2}&SecurityMode={3}&SecurityContext={4}", User, EntityType, EntityID, SecurityMode, SecurityContext)
        Dim data = Await GetModelListAsync(Of Configuration_CheckSecurityProtocolsModel)("Configuration/CheckSecurityProtocols", postparams).ConfigureAwait(False)

        Return data
    End Function

    ' GetObjectAsync

    Public Async Function RequestCryptographyKey() As Task(Of ServerObjectReplyContext(Of String))
        Dim postparams As String = ""
        ' This await has no ConfigureAwait(False), so its continuation returns to the caller's
        ' synchronization context when one exists.
        Dim data = Await GetObjectAsync(Of String)("Configuration/RequestCryptographyKey", postparams)

        Return data
    End Function


    Public Async Function CleanseDatabaseAsync() As Task(Of ServerModelListReplyContext(Of Configuration_CleanseDatabaseModel))
        ' String.Format("") yields an empty string, so the request carries no parameters.
        Dim postparams As String = String.Format("")
        Dim data = Await GetModelListAsync(Of Configuration_CleanseDatabaseModel)("Configuration/CleanseDatabase", postparams).ConfigureAwait(False)

        Return data
    End Function

    Public Async Function SelectJobManifestAsync() As Task(Of ServerModelListReplyContext(Of Configuration_SelectJobManifestModel))
        Dim postparams As String = String.Format("")
        Dim data = Await GetModelListAsync(Of Configuration_SelectJobManifestModel)("Configuration/SelectJobManifest", postparams).ConfigureAwait(False)

        Return data
    End Function

    Public Async Function SelectSummaryAsync() As Task(Of ServerModelListReplyContext(Of Configuration_SelectSummaryModel))
        Dim postparams As String = String.Format("")
        Dim data = Await GetModelListAsync(Of Configuration_SelectSummaryModel)("Configuration/SelectSummary", postparams).ConfigureAwait(False)

        Return data
    End Function
    ' Get Configuration Model
    Public Async Function GetConfigurationModelAsync() As Task(Of ServerModelReplyContext(Of ConfigurationModel))
        ' The bare "Configuration" route, with no action segment, is the same one the update call
        ' sends to.
        Return Await GetModelAsync(Of ConfigurationModel)("Configuration", "").ConfigureAwait(False)
    End Function

    ' The configuration is one record on the server, not a table of the local cache: its lookup
    ' is that record.
    Public Async Function ConfigurationLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKConfigurationModel))
        Dim oResult As New ServerLKModelListReplyContext(Of LKConfigurationModel)
        Dim Reply = Await GetModelAsync(Of LKConfigurationModel)("Configuration", "").ConfigureAwait(False)
        If Reply.Success Then
            ' On success the single record becomes the whole list, so the list always has exactly
            ' one entry.
            oResult.ModelList = New List(Of LKConfigurationModel) From {Reply.Model}
        Else
            ' On failure only the reply's error context is passed on, with an empty message, and
            ' no list is assigned.
            oResult.SetError(Reply.ErrorContext, "")
        End If
        Return oResult
    End Function

    Public Async Function ConfigurationLookupItemAsync(Configuration As Guid) As Task(Of ServerLKModelReplyContext(Of LKConfigurationModel))
        Dim oResult As New ServerLKModelReplyContext(Of LKConfigurationModel)
        Dim aryRec = Await ConfigurationLookupAsync()
        If aryRec.Success Then
            ' If no record's Configuration equals the id, Model stays Nothing and no error is set.
            oResult.Model = aryRec.ModelList.FirstOrDefault(Function(m) m.Configuration = Configuration)
        Else
            oResult.SetError(aryRec.ErrorContext, "")
        End If
        Return oResult
    End Function

    Public Async Function UpdateConfigurationModelAsync(ConfigurationModel As ConfigurationModel) As Task(Of ServerReplyContext)
        Dim results = Await UpdateModelAsync(Of ConfigurationModel)("Configuration", ConfigurationModel).ConfigureAwait(False)
        If results.Success Then
            ' AcceptAllChanges runs only after a successful reply, so a failed update leaves the
            ' model as it was, ready to be sent again.
            ConfigurationModel.AcceptAllChanges()
        End If
        Return results
    End Function

    ' post without return value

    Public Async Function CheckDatabaseAsync() As Task(Of ServerReplyContext)
        Dim postparams As String = ""
        ' The reply carries only the success or error state, not a payload.
        Return Await PostAsync("Configuration/CheckDatabase", postparams)
    End Function

#End Region

End Class

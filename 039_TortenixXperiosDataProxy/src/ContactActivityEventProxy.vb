' Typed client for contact activity event records, built on the generic get and update helpers
' inherited from TortenixBaseProxy. Each Get method builds a query string and passes it, with a
' route, to GetModelAsync or GetModelListAsync. The update methods send models and, only when the
' reply reports success, call AcceptAllChanges to reset each model's change tracking. The
' constructors set the inherited APIKey, UseMasterDatabase and UseUnauthorisedAPIService
' properties before any call is made.
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class ContactActivityEventProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When an API key is given, UseUnauthorisedAPIService defaults to True; the UseMaster-only
    ''' overload below defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

#Region "Get"


    Public Async Function GetContactActivityEventModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ContactActivityEventModel))
        ' With the defaults this produces "IncludeArchive=False&Offset=0&Take=10000", because
        ' String.Format writes Booleans as True or False.
        Dim aParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Dim reply As ServerModelListReplyContext(Of ContactActivityEventModel) = Await GetModelListAsync(Of ContactActivityEventModel)("ContactActivityEvent/GetContactActivityEventModelList", aParams).ConfigureAwait(False)

        Return reply
    End Function

    Public Async Function GetContactActivityEventModelAsync(ContactActivityEvent As Guid) As Task(Of ServerModelReplyContext(Of ContactActivityEventModel))
        ' The Guid is written in its default hyphenated form, and the route has no method suffix,
        ' unlike the list routes.
        Dim aParams As String = String.Format("ContactActivityEvent={0}", ContactActivityEvent)
        Dim aReply As ServerModelReplyContext(Of ContactActivityEventModel) = Await GetModelAsync(Of ContactActivityEventModel)("ContactActivityEvent", aParams).ConfigureAwait(False)

        Return aReply
    End Function

    Public Async Function GetContactActivityEventModelListByContactActivityItemAsync(ContactActivityItem As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityEventModel))
        Dim aParams As String = String.Format("ContactActivityItem={0}", ContactActivityItem)
        Dim reply As ServerModelListReplyContext(Of ContactActivityEventModel) = Await GetModelListAsync(Of ContactActivityEventModel)("ContactActivityEvent/GetContactActivityEventModelListByContactActivityItem", aParams).ConfigureAwait(False)

        Return reply
    End Function

    Public Async Function GetContactActivityEventModelListByContactActivityItemEventDateTimeAsync(ContactActivityItem As Guid, EventDateTime As Date) As Task(Of ServerModelListReplyContext(Of ContactActivityEventModel))
        ' The date is first converted to UTC and then formatted with milliseconds and a literal Z.
        ' A Date of Unspecified kind is treated as local time by ToUniversalTime.
        Dim aParams As String = String.Format("ContactActivityItem={0}&EventDateTime={1}", ContactActivityItem, EventDateTime.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        Dim reply As ServerModelListReplyContext(Of ContactActivityEventModel) = Await GetModelListAsync(Of ContactActivityEventModel)("ContactActivityEvent/GetContactActivityEventModelListByContactActivityItemEventDateTime", aParams).ConfigureAwait(False)

        Return reply
    End Function


#End Region

#Region "Update"

    Public Async Function UpdateContactActivityEventModelAsync(ContactActivityEventModel As ContactActivityEventModel) As Task(Of ServerReplyContext)
        ' AcceptAllChanges runs only when the update succeeds, so a failed update leaves the model
        ' still marked as changed and it can be sent again.
        Dim AReply As ServerReplyContext = Await UpdateModelAsync("ContactActivityEvent", ContactActivityEventModel).ConfigureAwait(False)

        If AReply.Success Then
            ContactActivityEventModel.AcceptAllChanges()
        End If

        Return AReply
    End Function

    Public Async Function UpdateContactActivityEventModelListAsync(ContactActivityEventModels As List(Of ContactActivityEventModel)) As Task(Of ServerReplyContext)
        If ContactActivityEventModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none have changed, an empty list
            ' is still passed to UpdateModelListAsync. Or evaluates both checks for every model.
            Dim aList As List(Of ContactActivityEventModel) = ContactActivityEventModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList

            Dim AReply As ServerReplyContext = Await UpdateModelListAsync("ContactActivityEvent", aList).ConfigureAwait(False)

            If AReply.Success Then
                For Each aModel As ContactActivityEventModel In aList
                    aModel.AcceptAllChanges()
                Next
            End If

            Return AReply
        Else
            ' An empty input list makes no server call and returns a new ServerReplyContext.
            Return New ServerReplyContext
        End If
    End Function

#End Region

End Class

' Wraps the inherited base proxy calls for booking consent records, giving each call its endpoint
' path and a query string built from the caller's arguments. Read methods return the server's
' reply context unchanged. Update methods also reset each saved model's change tracking, but only
' when the server reports success. The constructors only set the base class's database, service
' and key options, so they must run before any call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class BookingConsentProxy
    Inherits TortenixBaseProxy

    Public Sub New()

        MyBase.New()
    End Sub

    ''' <summary>
    ''' This constructor defaults to the unauthorised API service, while the UseMaster constructor
    ''' defaults to the authorised one.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    Public Async Function GetBookingConsentModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of BookingConsentModel))
        ' Booleans are written as True or False, so the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim strUrl As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Dim result As ServerModelListReplyContext(Of BookingConsentModel) = Await GetModelListAsync(Of BookingConsentModel)("BookingConsent/GetBookingConsentModelList", strUrl).ConfigureAwait(False)

        Return result
    End Function

    Public Async Function GetBookingConsentModelAsync(BookingConsent As Guid) As Task(Of ServerModelReplyContext(Of BookingConsentModel))
        Dim strUrl As String = $"BookingConsent={BookingConsent.ToString}"
        ' The single-record fetch uses the bare "BookingConsent" path and passes the Guid as the
        ' BookingConsent query value.
        Dim result As ServerModelReplyContext(Of BookingConsentModel) = Await GetModelAsync(Of BookingConsentModel)("BookingConsent", strUrl).ConfigureAwait(False)

        Return result
    End Function

    Public Async Function GetBookingConsentModelListByBookingIDAsync(BookingID As Guid) As Task(Of ServerModelListReplyContext(Of BookingConsentModel))
        Dim strUrl As String = $"BookingID={BookingID.ToString}"
        Dim result As ServerModelListReplyContext(Of BookingConsentModel) = Await GetModelListAsync(Of BookingConsentModel)("BookingConsent/GetBookingConsentModelListByBookingID", strUrl).ConfigureAwait(False)

        Return result
    End Function

    Public Async Function GetBookingConsentModelListByBookingPupilAsync(BookingPupil As Guid) As Task(Of ServerModelListReplyContext(Of BookingConsentModel))
        Dim strUrl As String = $"BookingPupil={BookingPupil.ToString}"
        Dim result As ServerModelListReplyContext(Of BookingConsentModel) = Await GetModelListAsync(Of BookingConsentModel)("BookingConsent/GetBookingConsentModelListByBookingPupil", strUrl).ConfigureAwait(False)

        Return result
    End Function

    Public Async Function GetBookingConsentModelListByRequestConnectionIDAsync(RequestConnectionID As Guid) As Task(Of ServerModelListReplyContext(Of BookingConsentModel))
        Dim strUrl As String = $"RequestConnectionID={RequestConnectionID.ToString}"
        Dim result As ServerModelListReplyContext(Of BookingConsentModel) = Await GetModelListAsync(Of BookingConsentModel)("BookingConsent/GetBookingConsentModelListByRequestConnectionID", strUrl).ConfigureAwait(False)

        Return result
    End Function

    Public Async Function UpdateBookingConsentModelAsync(BookingConsentModel As BookingConsentModel) As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext = Await UpdateModelAsync(Of BookingConsentModel)("BookingConsent", BookingConsentModel).ConfigureAwait(False)
        ' Change tracking is cleared only after a successful save, so a failed save keeps the
        ' model's pending changes for a retry.
        If result.Success Then BookingConsentModel.AcceptAllChanges()

        Return result
    End Function

    Public Async Function UpdateBookingConsentModelListAsync(BookingConsentModels As List(Of BookingConsentModel)) As Task(Of ServerReplyContext)
        ' An empty input list returns a new reply at once, without calling the server.
        If BookingConsentModels.Count <= 0 Then Return New ServerReplyContext
        ' Only added, modified or deleted models are sent. If none have changed, the server is
        ' still called with an empty list.
        Dim updateList As List(Of BookingConsentModel) = BookingConsentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
        Dim result As ServerReplyContext = Await UpdateModelListAsync(Of BookingConsentModel)("BookingConsent", updateList).ConfigureAwait(False)
        If result.Success Then
            ' Only the models that were actually sent have their changes accepted. Models left out
            ' by the filter are not touched.
            For Each bookingconsents As BookingConsentModel In updateList
                bookingconsents.AcceptAllChanges()
            Next
        End If

        Return result
    End Function

End Class

' Wraps the service's Booking endpoints as async calls. Each call builds a query string or passes
' models, along with a route, to the inherited GetModelAsync, GetModelListAsync, UpdateModelAsync
' or UpdateModelListAsync and returns their reply context unchanged. The constructors set the
' inherited database, service and API key settings that those calls then use. Both update methods
' call AcceptAllChanges on the models they sent only when the reply reports success, so a failed
' save leaves change tracking intact for a retry.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Client proxy for the Booking endpoints of the web service. It uses the request handling of
''' TortenixBaseProxy.
''' </summary>
Public Class BookingProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Leaves every inherited setting at its base value.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Unlike the UseMaster-only constructor, this one defaults UseUnauthorisedAPIService to True
    ''' and also stores the API key.
    ''' </summary>
    Public Sub New(APIKey As String,
                   Optional UseMaster As Boolean = False,
                   Optional UseUnauthorisedAPIService As Boolean = True)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster

        Me.APIKey = APIKey

    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster
    End Sub

    Public Async Function CheckForDuplicateApplicationAsync(ContactID As System.Guid,
                                       PupilID As System.Guid,
                                       ActivityID As System.Guid,
                                       PupilFirstName As String,
                                       PupilLastName As String,
                                       ServiceCategory As Integer) As Task(Of ServerModelListReplyContext(Of Booking_CheckForDuplicateApplicationModel))

        ' Only the two names are escaped: Nothing becomes an empty string and "Anne Marie" is sent
        ' as "Anne%20Marie". Guids and the integer are formatted directly into the string.
        Dim Args As String = $"ContactID={ContactID}&PupilID={PupilID}&ActivityID={ActivityID}&PupilFirstName={Uri.EscapeDataString(If(PupilFirstName, ""))}&PupilLastName={Uri.EscapeDataString(If(PupilLastName, ""))}&ServiceCategory={ServiceCategory}"
        Return Await GetModelListAsync(Of Booking_CheckForDuplicateApplicationModel)("Booking/CheckForDuplicateApplication", Args).ConfigureAwait(False)

    End Function

    Public Async Function GetBookingModelListAsync(Optional IncludeArchive As Boolean = False,
                                                   Optional Offset As Integer = 0,
                                                   Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of BookingModel))

        ' Booleans interpolate as "True" or "False", so the defaults produce
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim Args As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetModelListAsync(Of BookingModel)("Booking/GetBookingModelList", Args).ConfigureAwait(False)

    End Function


    Public Async Function GetBookingModelAsync(BookingID As Guid,
                                                     BookingDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of BookingModel))

        Dim Args As String = $"BookingID={BookingID}&BookingDependantsMask={BookingDependantsMask}"

        ' A single booking uses the bare "Booking" route, which is also the route the update
        ' methods use.
        Return Await GetModelAsync(Of BookingModel)("Booking", Args).ConfigureAwait(False)

    End Function


    Public Async Function GetBookingModelListByInterestSourceAsync(InterestSource As Guid, BookingDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of BookingModel))
        Dim Args As String = $"InterestSource={InterestSource}&BookingDependantsMask={BookingDependantsMask}"
        Return Await GetModelListAsync(Of BookingModel)("Booking/GetBookingModelListByInterestSource", Args).ConfigureAwait(False)
    End Function

    Public Async Function UpdateBookingModelAsync(BookingModel As BookingModel) As Task(Of ServerReplyContext)

        Dim ReplyContext As ServerReplyContext = Await UpdateModelAsync(Of BookingModel)("Booking", BookingModel).ConfigureAwait(False)

        ' On failure the model keeps its pending changes, so the same object can be sent again.
        If ReplyContext.Success Then

            BookingModel.AcceptAllChanges()

        End If

        Return ReplyContext

    End Function

    Public Async Function UpdateBookingModelListAsync(BookingModels As List(Of BookingModel)) As Task(Of ServerReplyContext)

        If BookingModels.Count > 0 Then

            ' Unchanged models are filtered out. If none have changes, an empty list is still sent
            ' to the server.
            Dim UpdateModels As List(Of BookingModel) = BookingModels.Where(Function(m As BookingModel) (m.IsAddedOrModified() Or m.IsDeleted())).ToList()

            Dim ReplyContext As ServerReplyContext = Await UpdateModelListAsync(Of BookingModel)("Booking", UpdateModels).ConfigureAwait(False)

            If ReplyContext.Success Then

                ' Only the filtered models are accepted, and only after success.
                For Each BookingModel As BookingModel In UpdateModels

                    BookingModel.AcceptAllChanges()

                Next

            End If

            Return ReplyContext

        Else

            ' An empty input list makes no request and returns a freshly constructed reply
            ' context.
            Return New ServerReplyContext()

        End If
    End Function

End Class

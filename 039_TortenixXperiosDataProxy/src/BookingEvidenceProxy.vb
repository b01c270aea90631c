' Wraps server calls for booking evidence records. Each method either builds a query string or
' passes models to inherited base helpers, then returns the server's reply context. Read methods
' fetch one model or a list, and the full list can be paged by offset and take. Write methods send
' models and call AcceptAllChanges only when the reply reports success, so local change tracking
' matches what the server stored.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class BookingEvidenceProxy
    Inherits TortenixBaseProxy

    'Basic Constructor
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Unlike the overload below, this one sets the API key and defaults UseUnauthorisedAPIService
    ''' to True.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    Public Async Function GetBookingEvidenceModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of BookingEvidenceModel))
        ' With the defaults this builds "IncludeArchive=False&Offset=0&Take=10000".
        Dim Data As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of BookingEvidenceModel)("BookingEvidence/GetBookingEvidenceModelList", Data).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingEvidenceModelAsync(ByVal BookingEvidence As Guid) As Task(Of ServerModelReplyContext(Of BookingEvidenceModel))
        Dim Data As String = $"BookingEvidence={BookingEvidence}"
        Return Await GetModelAsync(Of BookingEvidenceModel)("BookingEvidence", Data).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingEvidenceModelListByBookingLineIDAsync(ByVal BookingLineID As Guid) As Task(Of ServerModelListReplyContext(Of BookingEvidenceModel))
        Dim Data As String = $"BookingLineID={BookingLineID}"
        Return Await GetModelListAsync(Of BookingEvidenceModel)("BookingEvidence/GetBookingEvidenceModelListByBookingLineID", Data).ConfigureAwait(False)
    End Function

    Public Async Function UpdateBookingEvidenceModelAsync(ByVal BookingEvidenceModel As BookingEvidenceModel) As Task(Of ServerReplyContext)
        Dim RC As ServerReplyContext = Await UpdateModelAsync("BookingEvidence", BookingEvidenceModel).ConfigureAwait(False)
        ' A failed update leaves the model's pending changes in place.
        If (RC.Success) Then BookingEvidenceModel.AcceptAllChanges()
        Return RC
    End Function

    Public Async Function UpdateBookingEvidenceModelListAsync(ByVal BookingEvidenceModels As List(Of BookingEvidenceModel)) As Task(Of ServerReplyContext)
        If (BookingEvidenceModels.Count > 0) Then
            ' Unchanged models are filtered out, so only added, modified or deleted ones are sent.
            ' A non-empty list with no changes still calls the server, with an empty list.
            Dim BookingEvidenceModelList As List(Of BookingEvidenceModel) = (From m In BookingEvidenceModels Where m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim RC As ServerReplyContext = Await UpdateModelListAsync("BookingEvidence", BookingEvidenceModelList).ConfigureAwait(False)
            If (RC.Success) Then
                ' Only the subset that was sent is marked accepted.
                For Each m In BookingEvidenceModelList
                    m.AcceptAllChanges()
                Next
            End If
            Return RC
        Else
            ' An empty input never contacts the server. Callers get a new default reply context
            ' instead.
            Return New ServerReplyContext()
        End If

    End Function

End Class

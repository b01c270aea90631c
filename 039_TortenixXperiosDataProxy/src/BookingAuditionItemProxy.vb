' A client proxy for booking audition items that turns each call's arguments into a query string
' and passes it, with a route name, to inherited helpers, returning their reply contexts
' unchanged. The constructors only set inherited settings (master database, unauthorised API
' service, API key), so these must be chosen at construction, before any call. Reads go through
' GetModelListAsync or GetModelAsync. Writes go through UpdateModelAsync or UpdateModelListAsync,
' and change tracking is cleared only after a successful reply.
Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingAuditionItemProxy
    Inherits TortenixBaseProxy


    ' ************************************************************************
    ' FUNCTION: 	Constructors
    '
    ' PURPOSE:	To construct this proxy class
    '
    ' PARAMETERS:	User (Optional)
    '
    ' RETURNS:	Nothing
    ' ************************************************************************
    Public Sub New()

    End Sub

    ''' <summary>
    ''' With an API key, the unauthorised service defaults to True, while the Boolean-only overload
    ''' below defaults it to False, so the chosen overload changes the default service.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub


    Public Async Function GetBookingAuditionItemModelListByLearningDurationAsync(LearningDuration As Guid) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
        ' A Guid interpolates in its default hyphenated hex form, which needs no URL encoding, so
        ' the value goes straight into the query string.
        Dim QueryStringData As String = $"LearningDuration={LearningDuration}"
        Return Await GetModelListAsync(Of BookingAuditionItemModel)("BookingAuditionItem/GetBookingAuditionItemModelListByLearningDuration", QueryStringData).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingAuditionItemModelListBySubjectAsync(Subject As Guid) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
        Dim QueryStringData As String = $"Subject={Subject}"
        Return Await GetModelListAsync(Of BookingAuditionItemModel)("BookingAuditionItem/GetBookingAuditionItemModelListBySubject", QueryStringData).ConfigureAwait(False)
    End Function

    Public Async Function UpdateBookingAuditionItemModelAsync(BookingAuditionItemModel As BookingAuditionItemModel) As Task(Of ServerReplyContext)
        ' The model is always sent, whether or not it holds changes.
        Dim Reply = Await UpdateModelAsync("BookingAuditionItem", BookingAuditionItemModel).ConfigureAwait(False)
        ' AcceptAllChanges runs only on success, so a failed save keeps the model's pending
        ' changes for a retry.
        If Reply.Success Then BookingAuditionItemModel.AcceptAllChanges()
        Return Reply
    End Function

    Public Async Function UpdateBookingAuditionItemModelListAsync(BookingAuditionItemModels As List(Of BookingAuditionItemModel)) As Task(Of ServerReplyContext)

        ' An empty list returns a fresh ServerReplyContext without calling the server, and a
        ' Nothing list throws here on Count.
        If BookingAuditionItemModels.Count > 0 Then
            ' Only added, modified or deleted models are sent: from three models with one
            ' modified, one is sent. If none qualify, the update still runs with an empty list.
            Dim FilterList = (From m In BookingAuditionItemModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim Reply = Await UpdateModelListAsync("BookingAuditionItem", FilterList).ConfigureAwait(False)
            If Reply.Success Then
                ' Only the models that were sent are reset; unchanged ones in the input list are
                ' left alone.
                For Each i In FilterList
                    i.AcceptAllChanges()
                Next
            End If
            Return Reply
        End If

        Return New ServerReplyContext

    End Function

    Public Async Function GetBookingAuditionItemModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
        ' Booleans interpolate as True or False, so the defaults give
        ' "IncludeArchive=False&Offset=0&Take=10000". Offset and Take are passed through without
        ' range checks.
        Dim QueryStringData As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of BookingAuditionItemModel)("BookingAuditionItem/GetBookingAuditionItemModelList", QueryStringData).ConfigureAwait(False)
    End Function
    Public Async Function GetBookingAuditionItemModelAsync(BookingAuditionItem As Guid) As Task(Of ServerModelReplyContext(Of BookingAuditionItemModel))
        Dim QueryStringData As String = $"BookingAuditionItem={BookingAuditionItem}"
        ' A single item is fetched from the bare BookingAuditionItem route, the same route used
        ' for updates, and the key is sent as the BookingAuditionItem parameter.
        Return Await GetModelAsync(Of BookingAuditionItemModel)("BookingAuditionItem", QueryStringData).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Each filtered list method from here on follows one pattern: the parameter name becomes the
    ''' query key, and the route is BookingAuditionItem/ followed by the method name without Async.
    ''' </summary>
    Public Async Function GetBookingAuditionItemModelListByBookingLineIDAsync(BookingLineID As Guid) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
        Dim QueryStringData As String = $"BookingLineID={BookingLineID}"
        Return Await GetModelListAsync(Of BookingAuditionItemModel)("BookingAuditionItem/GetBookingAuditionItemModelListByBookingLineID", QueryStringData).ConfigureAwait(False)
    End Function
    Public Async Function GetBookingAuditionItemModelListByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
        Dim QueryStringData As String = $"ExamBoard={ExamBoard}"
        Return Await GetModelListAsync(Of BookingAuditionItemModel)("BookingAuditionItem/GetBookingAuditionItemModelListByExamBoard", QueryStringData).ConfigureAwait(False)
    End Function
    Public Async Function GetBookingAuditionItemModelListByExamBoardGradeAsync(ExamBoardGrade As Guid) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
        Dim QueryStringData As String = $"ExamBoardGrade={ExamBoardGrade}"
        Return Await GetModelListAsync(Of BookingAuditionItemModel)("BookingAuditionItem/GetBookingAuditionItemModelListByExamBoardGrade", QueryStringData).ConfigureAwait(False)
    End Function
    Public Async Function GetBookingAuditionItemModelListByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As Guid) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
        Dim QueryStringData As String = $"ExamBoardGradeCurrentEstimate={ExamBoardGradeCurrentEstimate}"
        Return Await GetModelListAsync(Of BookingAuditionItemModel)("BookingAuditionItem/GetBookingAuditionItemModelListByExamBoardGradeCurrentEstimate", QueryStringData).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Like the other filtered lists, this one sends no IncludeArchive, Offset or Take values,
    ''' unlike the full list method above.
    ''' </summary>
    Public Async Function GetBookingAuditionItemModelListByGenreAsync(Genre As Guid) As Task(Of ServerModelListReplyContext(Of BookingAuditionItemModel))
        Dim QueryStringData As String = $"Genre={Genre}"
        Return Await GetModelListAsync(Of BookingAuditionItemModel)("BookingAuditionItem/GetBookingAuditionItemModelListByGenre", QueryStringData).ConfigureAwait(False)
    End Function
End Class

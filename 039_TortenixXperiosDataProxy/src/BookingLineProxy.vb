' Wraps the BookingLine endpoints of a remote data service for client code. Each lookup method
' turns one Guid, or a set of paging values, into a name=value query string and passes it with a
' route path to a helper inherited from TortenixBaseProxy, which returns a typed reply context.
' The update methods send BookingLineModel objects to the "BookingLine" route. Only when the reply
' succeeds do they clear each sent model's change tracking, so the same edits are not sent again.
' The constructors only set the API key and two flags held on the base class.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class BookingLineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Assigns nothing, so APIKey and both flags keep whatever values the base class gives them.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' The unauthorised-service flag defaults to True here but to False in the overload below, so
    ''' the overload chosen changes that setting when the argument is left out.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' No API key is set by this overload; only the database flag and the service flag are
    ''' assigned.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#Region "Append Only Lists"

#End Region

#Region "Get Special Lists"

    Public Async Function GetBookingLineModelListByBursary2Async(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        ' A Guid interpolates in its hyphenated 36-character form, so the query reads
        ' Bursary2=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx. Each ...By...Async method in this class
        ' follows the same pattern with its own parameter name and route suffix.
        Dim args As String = $"Bursary2={Bursary2}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronisation context, and every call here awaits the same way.
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByBursary2", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByExamCentreAsync(ExamCentre As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"ExamCentre={ExamCentre}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByExamCentre", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByExamBoardGradeAsync(ExamBoardGrade As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"ExamBoardGrade={ExamBoardGrade}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByExamBoardGrade", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByExamSessionTimeSlotAsync(ExamSessionTimeSlot As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"ExamSessionTimeSlot={ExamSessionTimeSlot}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByExamSessionTimeSlot", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByParentBookingLineIDAsync(ParentBookingLineID As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"ParentBookingLineID={ParentBookingLineID}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByParentBookingLineID", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"AdditionalInformationForm={AdditionalInformationForm}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByAdditionalInformationForm", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"ResourceGroup={ResourceGroup}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByResourceGroup", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"ServiceType={ServiceType}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByServiceType", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListBySubjectAsync(Subject As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"Subject={Subject}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListBySubject", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByTransferedFromAsync(TransferedFrom As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"TransferedFrom={TransferedFrom}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByTransferedFrom", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByVATCodeAsync(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"VATCode={VATCode}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByVATCode", args).ConfigureAwait(False)
    End Function

#End Region

#Region "Get and Update Operations"

    ''' <summary>
    ''' Update an existing Model
    ''' </summary>
    Public Async Function UpdateBookingLineModelAsync(BookingLineModel As BookingLineModel) As Task(Of ServerReplyContext)
        ' The single model is sent whatever its change state; unlike the list method, nothing here
        ' filters on IsAddedOrModified or IsDeleted.
        Dim reply = Await Me.UpdateModelAsync("BookingLine", BookingLineModel).ConfigureAwait(False)
        ' Tracked changes are cleared only on a successful reply. On failure the model keeps them,
        ' so a retry sends the same edits.
        If reply.Success Then BookingLineModel.AcceptAllChanges()
        Return reply
    End Function

    Public Async Function UpdateBookingLineModelListAsync(BookingLineModels As List(Of BookingLineModel)) As Task(Of ServerReplyContext)
        ' An empty input list skips the server call and falls through to return a new
        ' ServerReplyContext.
        If BookingLineModels.Count > 0 Then
            ' Only added, modified or deleted models are kept. For example, five models with one
            ' modified and one deleted send two, and if none qualify an empty list is still sent.
            Dim changedBookingLineModels = (From m In BookingLineModels
                    Where m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim reply = Await Me.UpdateModelListAsync("BookingLine", changedBookingLineModels).ConfigureAwait(False)
            If reply.Success Then
                ' AcceptAllChanges runs only over the models actually sent, so models that were
                ' already unchanged are not touched.
                For Each m As BookingLineModel In changedBookingLineModels
                    m.AcceptAllChanges()
                Next
            End If
            Return reply
        End If
        Return New ServerReplyContext()
    End Function
    
    Public Async Function GetBookingLineModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        ' Booleans interpolate as True or False, so the defaults give
        ' IncludeArchive=False&Offset=0&Take=10000, and a call with (True, 20, 50) gives
        ' IncludeArchive=True&Offset=20&Take=50; Offset and Take are passed through unchecked.
        Dim args As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelList", args).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get a specific Model
    ''' </summary>
    Public Async Function GetBookingLineModelAsync(BookingLineID As Guid) As Task(Of ServerModelReplyContext(Of BookingLineModel))
        Dim args As String = $"BookingLineID={BookingLineID}"
        ' The single fetch uses the bare "BookingLine" route with GetModelAsync, which replies
        ' with one model context rather than the list context the other lookups return.
        Return Await Me.GetModelAsync(Of BookingLineModel)("BookingLine", args).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Get List of Models
    ''' </summary>
    Public Async Function GetBookingLineModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"AcademicYear={AcademicYear}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByAcademicYear", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"ActivityRate={ActivityRate}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByActivityRate", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByAuditionTimeSlotAsync(AuditionTimeSlot As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"AuditionTimeSlot={AuditionTimeSlot}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByAuditionTimeSlot", args).ConfigureAwait(False)
    End Function

    Public Async Function GetBookingLineModelListByBookingIDAsync(BookingID As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"BookingID={BookingID}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByBookingID", args).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Bursary1 and Bursary2 each have their own route and parameter name, so querying both needs
    ''' two separate calls.
    ''' </summary>
    Public Async Function GetBookingLineModelListByBursary1Async(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of BookingLineModel))
        Dim args As String = $"Bursary1={Bursary1}"
        Return Await Me.GetModelListAsync(Of BookingLineModel)("BookingLine/GetBookingLineModelListByBursary1", args).ConfigureAwait(False)
    End Function
#End Region

End Class

' Routes reads and writes of application line records through the request helpers inherited from
' TortenixBaseProxy. Each method builds a query string from its arguments and passes it to
' GetListAsync, GetAsync, GetObjectAsync, UpdateAsync or UpdateListAsync, together with an
' endpoint path and the UseMaster flag. Reads come in three shapes: a paged list, lists filtered
' by one related Guid plus a dependants mask, and single text fields fetched by line Guid. Only
' the two update methods touch the models afterwards, and only when the reply reports success.
' Every await uses ConfigureAwait(False), so code after an await can continue off the caller's
' synchronization context.
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Holds no state of its own beyond the inherited APIKey, so one instance can serve many calls in
''' sequence.
''' </summary>
Public Class ApplicationLineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey untouched, so it keeps whatever value the base class gives it.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(APIKey As String)
        ' Stores the key on the inherited APIKey property without checking it, so Nothing or an
        ' empty string is kept exactly as given.
        Me.APIKey = APIKey
    End Sub


    ''' <summary>
    ''' Returns one page of lines. Offset and Take are sent as given, with no range check, so the
    ''' server decides how to treat negative or zero values.
    ''' </summary>
    Public Async Function GetApplicationLineListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        ' Booleans format as True or False. For example, True, 20, 10 yields
        ' IncludeArchive=True&Offset=20&Take=10. No escaping is applied, which is sound only
        ' because every value here is a Boolean or an Integer.
        Dim ApiParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        ' The list endpoints name the server method in the path, unlike the single-record fetch
        ' below.
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineListAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one line by its Guid and returns a single-model reply rather than a list.
    ''' </summary>
    Public Async Function GetApplicationLineAsync(ApplicationLine As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ApplicationLineModel))
        ' A Guid formats in its default hyphenated 36-character form, giving
        ' ApplicationLine=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx&ApplicationLineDependantsMask=N.
        ' The mask is forwarded as a plain decimal integer, and it is interpreted only by the
        ' server.
        Dim ApiParams As String = String.Format("ApplicationLine={0}&ApplicationLineDependantsMask={1}", ApplicationLine, ApplicationLineDependantsMask)
        ' The path is the bare controller name, with no method suffix.
        Return Await GetAsync(Of ApplicationLineModel)("ApplicationLine", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Starts a run of lookups that share one shape: a related Guid plus the dependants mask,
    ''' returning every matching line as a list. In each, the parameter name, the query key and the
    ''' endpoint suffix must match exactly. Copying one to add a new lookup without updating all
    ''' three sends the wrong key or path.
    ''' </summary>
    Public Async Function GetApplicationLineByServiceTypeAsync(ServiceType As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        ' An empty Guid is not rejected here and is sent as all-zero text, so what comes back
        ' depends on the server.
        Dim ApiParams As String = String.Format("ServiceType={0}&ApplicationLineDependantsMask={1}", ServiceType, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByServiceTypeAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same pattern, keyed on the additional information form reference.
    ''' </summary>
    Public Async Function GetApplicationLineByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("AdditionalInformationForm={0}&ApplicationLineDependantsMask={1}", AdditionalInformationForm, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByAdditionalInformationFormAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same pattern, keyed on the exam centre.
    ''' </summary>
    Public Async Function GetApplicationLineByExamCentreAsync(ExamCentre As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("ExamCentre={0}&ApplicationLineDependantsMask={1}", ExamCentre, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByExamCentreAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineByExamBoardGradeAsync(ExamBoardGrade As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("ExamBoardGrade={0}&ApplicationLineDependantsMask={1}", ExamBoardGrade, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByExamBoardGradeAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' The application reference is sent under the key ApplicationID, not Application, to match the
    ''' endpoint.
    ''' </summary>
    Public Async Function GetApplicationLineByApplicationIDAsync(ApplicationID As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("ApplicationID={0}&ApplicationLineDependantsMask={1}", ApplicationID, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByApplicationIDAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineBySubjectAsync(Subject As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("Subject={0}&ApplicationLineDependantsMask={1}", Subject, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineBySubjectAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineByVATCodeAsync(VATCode As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("VATCode={0}&ApplicationLineDependantsMask={1}", VATCode, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByVATCodeAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Bursary1 and Bursary2 go to separate endpoints. A caller wanting lines that match either one
    ''' must make both calls and merge the results.
    ''' </summary>
    Public Async Function GetApplicationLineByBursary1Async(Bursary1 As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("Bursary1={0}&ApplicationLineDependantsMask={1}", Bursary1, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByBursary1Async", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineByBursary2Async(Bursary2 As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("Bursary2={0}&ApplicationLineDependantsMask={1}", Bursary2, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByBursary2Async", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same pattern, keyed on the hire information form.
    ''' </summary>
    Public Async Function GetApplicationLineByHireInformationFormAsync(HireInformationForm As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("HireInformationForm={0}&ApplicationLineDependantsMask={1}", HireInformationForm, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByHireInformationFormAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same pattern, keyed on the pupil.
    ''' </summary>
    Public Async Function GetApplicationLineByPupilIDAsync(PupilID As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("PupilID={0}&ApplicationLineDependantsMask={1}", PupilID, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByPupilIDAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineByMedicalInformationFormAsync(MedicalInformationForm As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("MedicalInformationForm={0}&ApplicationLineDependantsMask={1}", MedicalInformationForm, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByMedicalInformationFormAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Contact1ID and Contact2ID, like the bursaries, are separate endpoints rather than one
    ''' combined search.
    ''' </summary>
    Public Async Function GetApplicationLineByContact1IDAsync(Contact1ID As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("Contact1ID={0}&ApplicationLineDependantsMask={1}", Contact1ID, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByContact1IDAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineByContact2IDAsync(Contact2ID As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("Contact2ID={0}&ApplicationLineDependantsMask={1}", Contact2ID, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByContact2IDAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineByVenueContactIDAsync(VenueContactID As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("VenueContactID={0}&ApplicationLineDependantsMask={1}", VenueContactID, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByVenueContactIDAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' The reply is still a list type even for an invoice transaction key, so callers should handle
    ''' zero, one or several results.
    ''' </summary>
    Public Async Function GetApplicationLineByInvoiceLineTransIDAsync(InvoiceLineTransID As Guid, ApplicationLineDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))
        Dim ApiParams As String = String.Format("InvoiceLineTransID={0}&ApplicationLineDependantsMask={1}", InvoiceLineTransID, ApplicationLineDependantsMask)
        Return Await GetListAsync(Of ApplicationLineModel)("ApplicationLine/GetApplicationLineByInvoiceLineTransIDAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function

    ' Additional data
    Public Async Function GetApplicationLineAdditionalInformationXMLAsync(ApplicationLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' Plain concatenation gives the same text as the String.Format calls above. No dependants
        ' mask is sent, because these calls return one field rather than models.
        Dim ApiParams As String = "ApplicationLine=" & ApplicationLine.ToString()
        ' The field comes back as a String inside ServerObjectReplyContext. The methods named XML
        ' do no parsing here, so any XML handling falls to the caller.
        Return Await GetObjectAsync(Of String)("ApplicationLine/GetApplicationLineAdditionalInformationXMLAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineHireInformationXMLAsync(ApplicationLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ApiParams As String = "ApplicationLine=" & ApplicationLine.ToString()
        Return Await GetObjectAsync(Of String)("ApplicationLine/GetApplicationLineHireInformationXMLAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same single-field pattern as the methods above, for the evidence description.
    ''' </summary>
    Public Async Function GetApplicationLineEvidenceDscAsync(ApplicationLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ApiParams As String = "ApplicationLine=" & ApplicationLine.ToString()
        Return Await GetObjectAsync(Of String)("ApplicationLine/GetApplicationLineEvidenceDscAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineExperienceAsync(ApplicationLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ApiParams As String = "ApplicationLine=" & ApplicationLine.ToString()
        Return Await GetObjectAsync(Of String)("ApplicationLine/GetApplicationLineExperienceAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineReasonAsync(ApplicationLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ApiParams As String = "ApplicationLine=" & ApplicationLine.ToString()
        Return Await GetObjectAsync(Of String)("ApplicationLine/GetApplicationLineReasonAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same single-field pattern as the methods above, for dietary needs.
    ''' </summary>
    Public Async Function GetApplicationLineDietaryNeedsAsync(ApplicationLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ApiParams As String = "ApplicationLine=" & ApplicationLine.ToString()
        Return Await GetObjectAsync(Of String)("ApplicationLine/GetApplicationLineDietaryNeedsAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineMedicalNotesAsync(ApplicationLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ApiParams As String = "ApplicationLine=" & ApplicationLine.ToString()
        Return Await GetObjectAsync(Of String)("ApplicationLine/GetApplicationLineMedicalNotesAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationLineMedicalInformationXMLAsync(ApplicationLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ApiParams As String = "ApplicationLine=" & ApplicationLine.ToString()
        Return Await GetObjectAsync(Of String)("ApplicationLine/GetApplicationLineMedicalInformationXMLAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Same single-field pattern as the methods above, for the disability note.
    ''' </summary>
    Public Async Function GetApplicationLineDisabilityNoteAsync(ApplicationLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ApiParams As String = "ApplicationLine=" & ApplicationLine.ToString()
        Return Await GetObjectAsync(Of String)("ApplicationLine/GetApplicationLineDisabilityNoteAsync", ApiParams, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Saves one model and then marks it unchanged, but only if the save succeeded. This keeps the
    ''' model's change tracking in step with what the server has accepted.
    ''' </summary>
    Public Async Function UpdateApplicationLineAsync(ApplicationLineModel As ApplicationLineModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' The whole model is handed to UpdateAsync. Whether unchanged models still produce a
        ' request is up to that helper, since no change check is made here.
        Dim RepCtx As ServerReplyContext = Await UpdateAsync("ApplicationLine", ApplicationLineModel, UseMaster).ConfigureAwait(False)
        ' On failure the model keeps its pending changes, so the same instance can be fixed and
        ' passed in again.
        If RepCtx.Success Then
            ' Runs after ConfigureAwait(False), possibly on a thread-pool thread. Any change
            ' notifications raised by AcceptAllChanges may therefore fire off the caller's
            ' context.
            ApplicationLineModel.AcceptAllChanges()
        End If
        Return RepCtx
    End Function
    Public Async Function UpdateApplicationLineListAsync(ApplicationLineModels As List(Of ApplicationLineModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' A Nothing list throws NullReferenceException on Count. The check applies to the input
        ' list, not the filtered one, so a non-empty list with nothing changed still reaches
        ' UpdateListAsync with an empty sendList.
        If ApplicationLineModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. For example, five models with two
            ' edited and one deleted send three. Or evaluates both conditions for each model.
            Dim sendList As List(Of ApplicationLineModel) = ApplicationLineModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            ' The filtered list is sent as a single request, so one reply covers the whole batch.
            Dim RepCtx As ServerReplyContext = Await UpdateListAsync("ApplicationLine", sendList, UseMaster).ConfigureAwait(False)
            If RepCtx.Success Then
                ' Only the models that were actually sent are accepted. Untouched models are left
                ' alone, and none are accepted if the batch fails.
                For Each model In sendList
                    model.AcceptAllChanges()
                Next
            End If
            Return RepCtx
        End If
        ' An empty input skips the request and returns a freshly constructed reply, whose Success
        ' value depends on how ServerReplyContext initializes it.
        Return New ServerReplyContext()
    End Function
End Class

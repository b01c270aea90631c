' Supplies the column labels, section headers and server lookups for a collection of exam session
' applicant view models. The constructor forwards its root and parent view models to the base
' collection. Each column label first asks UserGetLabelDsc for a user-defined caption and falls
' back to the XperiosLanguage table, with an English default text. Header labels go straight to
' XperiosLanguage without the user step. IncrementUpdateStages reports pending edits to the root
' view model, and the two lookup loaders fetch applicant rows by session or by grade, wrapping
' each row in a new ExamSessionApplicantViewModel that is given this collection and then
' initialised.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModelCollection
    ''' <summary>
    ''' The root view model is the one whose UpdateStages counter IncrementUpdateStages raises, and
    ''' whose exact type ParentViewIsExamSession tests. IsDependancyViewModel defaults to True and
    ''' is passed to the base unchanged.
    ''' </summary>
    Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)
    End Sub


#Region "XperiosLanguageStrings"

    ''' <summary>
    ''' Every _ColLabel property below follows the same two-step lookup. The user label for the key
    ''' is tried first. Only when UserGetLabelDsc returns False is the language table consulted,
    ''' keyed by the same name and with the English text as its default. For example, with no user
    ''' label for "AccompanistCost", the result is the language entry for that key, or "Accompanist
    ''' Cost" if the table has none.
    ''' </summary>
    Public ReadOnly Property AccompanistCost_ColLabel As String
        Get
            ' The variable starts as an empty string so it holds a defined value when it is handed
            ' to UserGetLabelDsc. When that call returns True, the getter returns whatever the
            ' variable holds after the call.
            Dim LanguageString As String = ""
            ' The comparison with False means a True result skips the language table entirely, so
            ' a user caption always wins over the translated text.
            If Me.UserGetLabelDsc("AccompanistCost", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' Same user-then-language lookup, with key "AccompanistRequired".
    ''' </summary>
    Public ReadOnly Property AccompanistRequired_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("AccompanistRequired", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("AccompanistRequired", "Accompanist Required")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("AdditionalInformationForm", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' The key and the property name differ only by the _ColLabel suffix here as in the other
    ''' column labels. A grid that binds by property name therefore maps to the label key by
    ''' dropping that suffix.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationXML_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("AdditionalInformationXML", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ApplicantsTeacherEmail_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ApplicantsTeacherEmail", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail", "Applicants Teacher Email")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ApplicantsTeacherName_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ApplicantsTeacherName", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ApplicantsTeacherName", "Applicants Teacher Name")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ApplicationDateTime", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ApplicationRef", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' The key and the default text are identical here, so an untranslated and unoverridden label
    ''' shows the raw key "Booker".
    ''' </summary>
    Public ReadOnly Property Booker_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Booker", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 and Bursary2 each have a separate label and amount key. Each of the four can be
    ''' overridden or translated on its own.
    ''' </summary>
    Public ReadOnly Property Bursary1_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Bursary1", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Bursary1Amt", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Bursary2_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Bursary2", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Bursary2Amt", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property CertificateCost_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("CertificateCost", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property CertificateRequired_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("CertificateRequired", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("CertificateRequired", "Certificate Required")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ChangeRequestDate", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ChangeRequestInfo", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' This key "Debtor" is also used by Debtor_Header further down. The header skips
    ''' UserGetLabelDsc, so a user caption for "Debtor" changes this column label but not the
    ''' header.
    ''' </summary>
    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Debtor", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' Discount and DiscountDsc both default to "Discount". The two columns show the same caption
    ''' unless the language table or a user label gives one of the keys different text.
    ''' </summary>
    Public ReadOnly Property Discount_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Discount", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' The key is "DiscountDsc", but its English default is the same "Discount" used by
    ''' Discount_ColLabel.
    ''' </summary>
    Public ReadOnly Property DiscountDsc_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("DiscountDsc", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ExamCentre_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ExamCentre", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ExamCentre", "Exam Centre")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ExamSession_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ExamSession", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' This label is keyed on the row identifier name "ExamSessionApplicant". That is the same
    ''' property the lookup loaders use to match existing rows.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ExamSessionGrade_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ExamSessionGrade", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ExamSessionTimeSlot", "Exam Session Time Slot")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ExamTime_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("ExamTime", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("ExamTime", "Exam Time")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property FinishDate_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("FinishDate", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property InterestSource_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("InterestSource", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' The default "Invoice Trans ID" keeps the abbreviated wording of the key.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("InvoiceTransID", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' Leave reason, leave reason info, leave request date and leave request info are four
    ''' independent keys, and no label falls back to another.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("LeaveReason", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("LeaveReasonInfo", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("LeaveRequestDate", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("LeaveRequestInfo", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Narrative", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Notes_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Notes", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property PrerequisiteDate_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("PrerequisiteDate", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("PrerequisiteDate", "Prerequisite Date")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property PrerequisiteResult_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("PrerequisiteResult", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("PrerequisiteResult", "Prerequisite Result")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' Same lookup with key "PupilID". Its default text splits the identifier into words.
    ''' </summary>
    Public ReadOnly Property PupilID_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("PupilID", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subject_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Subject", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Subsidy", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Tags_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("Tags", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property TeacherGivenPermission_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("TeacherGivenPermission", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("TeacherGivenPermission", "Teacher Given Permission")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property UnavailableDates_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("UnavailableDates", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("UnavailableDates", "Unavailable Dates")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' The default text for "VATCode" is written without a space, unlike most defaults in this
    ''' region, which split the key into words.
    ''' </summary>
    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim LanguageString As String = ""
            If Me.UserGetLabelDsc("VATCode", LanguageString) = False Then
                LanguageString = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LanguageString
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Adds exactly one to RootViewModel.UpdateStages when at least one item has an added, modified
    ''' or deleted model, however many items that is. For example, three items with two modified
    ''' raise the counter by 1, and three unmodified items leave it unchanged.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        ' With no root view model there is no counter to raise, so the method does nothing.
        If Not Me.RootViewModel Is Nothing Then
            ' Items whose ItemModelBase is Nothing are excluded before IsAddedOrModifiedOrDeleted
            ' is read. Such items never count as changed, and the property is never read on a
            ' missing model.
            If Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then Me.RootViewModel.UpdateStages += 1
        End If
    End Sub


    ''' <summary>
    ''' Returns the base collection's current item typed as an applicant view model, for bindings
    ''' that need the applicant-specific members.
    ''' </summary>
    Public ReadOnly Property CurrentExamSessionApplicantViewModel As ExamSessionApplicantViewModel
        Get
            Return Me.CurrentListViewModel
        End Get
    End Property

    ''' <summary>
    ''' Compares exact runtime types, so a root whose type derives from ExamSessionViewModel gives
    ''' False. RootViewModel must be set before this is read, because GetType is called on it
    ''' directly.
    ''' </summary>
    Public ReadOnly Property ParentViewIsExamSession As Boolean
        Get
            Return Me.RootViewModel.GetType Is GetType(ExamSessionViewModel)
        End Get
    End Property

    ''' <summary>
    ''' The header's key "PupilDetails_Label" differs from the property name, and there is no
    ''' user-label step.
    ''' </summary>
    Public ReadOnly Property PupilDetails_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property

    ''' <summary>
    ''' Shares the "Debtor" key with Debtor_ColLabel but reads the language table only.
    ''' </summary>
    Public ReadOnly Property Debtor_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    Public ReadOnly Property Finance_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Finance_Label", "Finance")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the neighbouring headers, the key here matches the property name exactly.
    ''' </summary>
    Public ReadOnly Property ExamDetails_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("ExamDetails_Header", "Exam Details")
        End Get
    End Property

    ''' <summary>
    ''' NameOf makes the key the property's own name, "ChangeRequest_Label". Renaming the property
    ''' therefore changes the key that is looked up.
    ''' </summary>
    Public ReadOnly Property ChangeRequest_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ChangeRequest_Label), "Change Request")
        End Get
    End Property

    Public ReadOnly Property LeaveRequest_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(LeaveRequest_Label), "Leave Request")
        End Get
    End Property

    ''' <summary>
    ''' The key is "Finished_Label", not the property name, and the default reads "Finished".
    ''' </summary>
    Public ReadOnly Property Finish_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Finished_Label", "Finished")
        End Get
    End Property

    ''' <summary>
    ''' Keyed through NameOf, like ChangeRequest_Label and LeaveRequest_Label, so the key follows
    ''' the property name.
    ''' </summary>
    Public ReadOnly Property ChargeDetails_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(ChargeDetails_Label), "Charge Details")
        End Get
    End Property

    ''' <summary>
    ''' Loads the applicants of one exam session as lookup rows. The list is either replaced or
    ''' merged, depending on ClearList. A failed server call returns the server's reply, converted
    ''' to a ServerReplyContext, and success returns a new ServerReplyContext.
    ''' </summary>
    Public Async Function GetLookupByExamSessionAsync(
                                    ByVal ExamSession As System.Guid,
                                    Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the server is called. With ClearList True, a failed call
        ' leaves the collection empty rather than holding its earlier rows.
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        ' The Using block disposes the proxy on every exit, including the early return on failure.
        Using ExamSessionApplicantProxy As New ExamSessionApplicantProxy(Me.UseMaster, False)
            ' The server returns lightweight LK models. Each one is later wrapped in an
            ' LKExamSessionApplicantViewModel, not a full model.
            Dim ReplyContext As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel) = Await ExamSessionApplicantProxy.ExamSessionApplicantLookupByExamSessionAsync(ExamSession)
            ' On failure no view models are created. With ClearList False, the existing rows stay
            ' untouched.
            If ReplyContext.Success = False Then Return ReplyContext.ToServerReplyContext

            ' When ClearList is False, rows already in the list (matched by ExamSessionApplicant) are
            ' skipped, so repeated calls merge without duplicates. Each row's data load is awaited
            ' before the next starts, so rows load one at a time in the order the server returned
            ' them.
            For Each model In ReplyContext.ModelList
                'check already have the model
                If ClearList = False AndAlso Me.VmList.Any(Function(x) DirectCast(x, ExamSessionApplicantViewModel).ExamSessionApplicant = model.ExamSessionApplicant) = True Then Continue For

                'Add model to vm
                Await New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = model}, False).InitialiseDataloadAsync
            Next
        End Using

        ' A fresh reply object is returned, so nothing from the server's reply beyond the rows
        ' themselves reaches the caller on success.
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' Same flow as GetLookupByExamSessionAsync, but it calls the proxy's grade lookup with an exam
    ''' session grade id instead of a session id.
    ''' </summary>
    Public Async Function GetLookupByExamSessionGradeAsync(
                                    ByVal ExamSessionGrade As System.Guid,
                                    Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' As in the session loader, clearing happens before the server call, so a failed call with
        ' ClearList True leaves the collection empty.
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        ' The proxy is disposed by the Using block even when the failure check returns early.
        Using ExamSessionApplicantProxy As New ExamSessionApplicantProxy(Me.UseMaster, False)
            ' Only the proxy method and its argument differ from the session loader. The reply
            ' type and its handling are the same.
            Dim ReplyContext As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel) = Await ExamSessionApplicantProxy.ExamSessionApplicantLookupByExamSessionGradeAsync(ExamSessionGrade)
            ' A failed reply returns before any row is wrapped.
            If ReplyContext.Success = False Then Return ReplyContext.ToServerReplyContext

            ' The duplicate check casts every existing item with DirectCast. VmList must therefore
            ' hold only ExamSessionApplicantViewModel items when ClearList is False, or the cast
            ' fails. For example, if the list holds applicant A and the server returns A and B,
            ' only B is wrapped and initialised.
            For Each model In ReplyContext.ModelList
                'check already have the model
                If ClearList = False AndAlso Me.VmList.Any(Function(x) DirectCast(x, ExamSessionApplicantViewModel).ExamSessionApplicant = model.ExamSessionApplicant) = True Then Continue For

                'Add model to vm
                Await New ExamSessionApplicantViewModel(Me, True, Nothing, New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = model}, False).InitialiseDataloadAsync
            Next
        End Using

        ' As in the session loader, success yields a new ServerReplyContext, not the server's
        ' reply.
        Return New ServerReplyContext
    End Function
End Class

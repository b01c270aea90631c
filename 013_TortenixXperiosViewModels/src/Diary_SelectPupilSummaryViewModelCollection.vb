' Turns pupil summary rows from the diary service into row view models and supplies a heading for
' each column used to display them. GetItemsAsync fetches the rows for one activity plan year and
' session number through a DiaryProxy, then passes the reply to LoadListAsync. LoadListAsync
' rebuilds VmList only when the reply succeeded, and it gives every row view model its own nested
' resource collection filled from that row's model. Each _ColLabel property resolves its heading
' on its own, asking UserGetLabelDsc first and falling back to XperiosLanguage with an English
' default. Either constructor ends by calling InitialiseViewModel, after setting the flags or
' links that this collection needs.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The generic base fixes the item type to Diary_SelectPupilSummaryViewModel. Every row view model
''' built in this class receives this collection as its first constructor argument, with True as the
''' second.
''' </summary>
Public Class Diary_SelectPupilSummaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectPupilSummaryViewModel)

    ''' <summary>
    ''' Standalone form with no root or parent set. IsDependancyViewModel is cleared before
    ''' InitialiseViewModel runs, so initialisation already sees it as False.
    ''' </summary>
    Sub New()
        IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Form used when the collection sits beneath other view models. Root and parent are assigned
    ''' before InitialiseViewModel, so both are in place when it runs. This overload clears
    ''' ComplexViewModel and leaves IsDependancyViewModel as it was, which is the reverse of the
    ''' parameterless constructor.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Builds one row view model owned by this collection and binds the given model to it through
    ''' ItemModel, then returns it. Unlike the rows built in LoadListAsync, it does not call
    ''' InitialiseDataloadAsync and does not create the nested resource ID collection, so the caller
    ''' gets only the bare binding.
    ''' </summary>
    Public Function Add(Diary_SelectPupilSummaryModel As Diary_SelectPupilSummaryModel) As Diary_SelectPupilSummaryViewModel
        Dim vm As New Diary_SelectPupilSummaryViewModel(Me, True)
        vm.ItemModel = Diary_SelectPupilSummaryModel
        Return vm
    End Function

#Region "Display Names"

    ''' <summary>
    ''' Every _ColLabel property below follows the same pattern. strDbgColumnName starts empty, and
    ''' UserGetLabelDsc is asked about the column key, here ActivityPlanDsc. Only when that call
    ''' returns False is the value replaced by XperiosLanguage's string for the same key, with
    ''' "Activity Plan" passed as the default text. When it returns True, strDbgColumnName is
    ''' returned as UserGetLabelDsc left it.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            ' Any True result skips the language lookup entirely, so a heading from
            ' UserGetLabelDsc takes precedence over the translated one for this key.
            If UserGetLabelDsc("ActivityPlanDsc", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            Return strDbgColumnName
        End Get
    End Property
    ''' <summary>
    ''' Nothing is cached. Each read of a heading repeats both lookups, so a binding that reads it
    ''' again picks up whatever either source returns at that moment.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            ' The same key string goes to both lookups. Changing it in one call and not the other
            ' would make the two sources answer for different columns.
            If UserGetLabelDsc("ActivityPlanType", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property ActivityRateDuration_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("ActivityRateDuration", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("ActivityRateDuration", "Activity Rate Duration")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Age_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Age", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Age", "Age")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Assessment_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Assessment", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property AssessmentCode_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("AssessmentCode", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("AssessmentCode", "Assessment Code")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property ColourHex_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("ColourHex", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Description_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Description", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Description", "Description")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property DiaryID_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("DiaryID", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            Return strDbgColumnName
        End Get
    End Property
    ''' <summary>
    ''' DOB and PupilDOB further down are separate keys, so each can be given its own heading even
    ''' though their default texts are similar.
    ''' </summary>
    Public ReadOnly Property DOB_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("DOB", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Duration_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Duration", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Duration", "Duration")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Email_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Email", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Email", "Email")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property FinishDate_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("FinishDate", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property FirstName_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("FirstName", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Frequency_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Frequency", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property HasHire_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("HasHire", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("HasHire", "Has Hire")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property HireID_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("HireID", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property HireStatus_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("HireStatus", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("HireStatus", "Hire Status")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property LastName_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("LastName", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property LeaveRequestDate_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("LeaveRequestDate", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property LeaveRequestInfo_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("LeaveRequestInfo", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property LessonAttendedCount_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("LessonAttendedCount", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("LessonAttendedCount", "Lesson Attended Count")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property LessonMissedCount_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("LessonMissedCount", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("LessonMissedCount", "Lesson Missed Count")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Location_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Location", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Location", "Location")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property LookedAfterChild_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("LookedAfterChild", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            Return strDbgColumnName
        End Get
    End Property
    ''' <summary>
    ''' The key keeps its digit with no space, while the default text "Mobile 1" adds one. Only the
    ''' key has to match what the lookups expect.
    ''' </summary>
    Public ReadOnly Property Mobile1_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Mobile1", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Notes_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Notes", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Owner_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Owner", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Owner", "Owner")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property ParentGuardianEmail_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("ParentGuardianEmail", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("ParentGuardianEmail", "Parent Guardian Email")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property PayClaimProcessed_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PayClaimProcessed", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("ProgressedFrom", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property PupilDOB_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PupilDOB", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property PupilEmail_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PupilEmail", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PupilEmail", "Pupil Email")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PupilFirstName", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property PupilID_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PupilID", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property PupilLastName_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PupilLastName", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property PupilMobile_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PupilMobile", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PupilMobile", "Pupil Mobile")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property PupilOffset_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PupilOffset", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PupilOffset", "Pupil Offset")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property PupilSchoolClass_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PupilSchoolClass", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            Return strDbgColumnName
        End Get
    End Property
    ''' <summary>
    ''' Shares its default text "Pupil School Year" with PupilSchoolYearDsc below. The keys differ,
    ''' so each can still be relabelled on its own, but both read the same when they fall back.
    ''' </summary>
    Public ReadOnly Property PupilSchoolYear_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PupilSchoolYear", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            Return strDbgColumnName
        End Get
    End Property
    ''' <summary>
    ''' The Dsc key drops the suffix in its default text. The same pairing appears for RegisterKey
    ''' and RegisterKeyDsc and for Subject and SubjectDsc, so a grid that shows both columns of a
    ''' pair can show two identical headings.
    ''' </summary>
    Public ReadOnly Property PupilSchoolYearDsc_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("PupilSchoolYearDsc", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("PupilSchoolYearDsc", "Pupil School Year")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property RefID_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("RefID", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property RegisterKey_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("RegisterKey", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            Return strDbgColumnName
        End Get
    End Property
    ''' <summary>
    ''' Same default text as RegisterKey_ColLabel. Only the key, RegisterKeyDsc, tells the two
    ''' lookups apart.
    ''' </summary>
    Public ReadOnly Property RegisterKeyDsc_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("RegisterKeyDsc", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("RegisterKeyDsc", "Register Key")
            Return strDbgColumnName
        End Get
    End Property
    ''' <summary>
    ''' Default text leaves the Dsc suffix out of the key, as ResourceTypeDsc does next. There is no
    ''' plain ResourceGroup heading in this collection.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("ResourceGroupDsc", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property ResourceTypeDsc_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("ResourceTypeDsc", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property SchoolYear_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("SchoolYear", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("SchoolYear", "School Year")
            Return strDbgColumnName
        End Get
    End Property
    ''' <summary>
    ''' Key and default text are both the all-capitals SEND, which stays distinct from the
    ''' SendResourceAssignedEmail key below.
    ''' </summary>
    Public ReadOnly Property SEND_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("SEND", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("SEND", "SEND")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property SendResourceAssignedEmail_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("SendResourceAssignedEmail", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property StartDate_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("StartDate", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property StartDateTime_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("StartDateTime", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Status_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Status", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Status", "Status")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property Subject_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("Subject", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("Subject", "Subject")
            Return strDbgColumnName
        End Get
    End Property
    ''' <summary>
    ''' Third Dsc pair: SubjectDsc falls back to "Subject", the same text as Subject_ColLabel, while
    ''' SubjectID keeps its own "Subject ID".
    ''' </summary>
    Public ReadOnly Property SubjectDsc_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("SubjectDsc", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property SubjectID_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("SubjectID", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("SubjectID", "Subject ID")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property TeacherPayClaim_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("TeacherPayClaim", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("TeacherPayClaim", "Teacher Pay Claim")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property TeachingGroup_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("TeachingGroup", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("TuitionApplicant", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Return strDbgColumnName
        End Get
    End Property
    Public ReadOnly Property UseOfferProcess_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("UseOfferProcess", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return strDbgColumnName
        End Get
    End Property
    ''' <summary>
    ''' Last heading in the region. A new column follows the same three-step pattern with its own
    ''' key and default text.
    ''' </summary>
    Public ReadOnly Property VenueID_ColLabel() As String
        Get
            Dim strDbgColumnName As String = ""
            If UserGetLabelDsc("VenueID", strDbgColumnName) = False Then strDbgColumnName = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            Return strDbgColumnName
        End Get
    End Property
#End Region

#Region "Data"


    ''' <summary>
    ''' Fetches and loads the rows for one activity plan year and session number in a single call.
    ''' It returns the raw server reply instead of a flag, so the caller can inspect Success and the
    ''' model list itself after LoadListAsync has already applied it to VmList.
    ''' </summary>
    Public Async Function GetItemsAsync(ActivityPlanYear As Guid, SessionNo As Integer) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilSummaryModel))
        ' A new DiaryProxy is constructed on every call, with UseMaster passed through and False
        ' as its second argument. The call awaits the service before anything in this collection
        ' is touched, so VmList stays as it was until the reply arrives.
        Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectPupilSummaryModel) = Await (New DiaryProxy(UseMaster, False)).SelectPupilSummaryAsync(ActivityPlanYear, SessionNo)
        ' Loading is awaited in full before returning. By the time the caller sees the reply,
        ' every row and its nested resource collection has been built.
        Await LoadListAsync(ServerReply)
        ' The same reply object is returned whether it succeeded or not. A failed reply therefore
        ' reaches the caller unchanged, while the existing list is left in place.
        Return ServerReply
    End Function

    ''' <summary>
    ''' Rebuilds the list from a server reply. It runs one row at a time, awaiting each row's own
    ''' data load and its nested resource list before moving on to the next model.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectPupilSummaryModel)) As Task
        ' On a failed reply the clear-and-rebuild block is skipped entirely. Rows from an earlier
        ' load survive, and only the final refresh below still runs.
        If ServerReply.Success Then
            ' Cleared only once success is known, so a failed fetch never leaves the collection
            ' empty by accident.
            VmList.Clear()
            ' Models are visited in the order ServerReply.ModelList gives them. For example, a
            ' reply with three models produces three row view models, built first, second and
            ' third in that order. An empty ModelList leaves VmList cleared.
            For Each m As Diary_SelectPupilSummaryModel In ServerReply.ModelList
                ' Each row is owned by this collection, and ItemModel is set before any loading,
                ' because InitialiseDataloadAsync runs on a row that already holds its model.
                Dim vm As New Diary_SelectPupilSummaryViewModel(Me, True)
                vm.ItemModel = m
                ' Awaited before the nested collection is created, so the row's own data is loaded
                ' before its resource IDs are attached.
                Await vm.InitialiseDataloadAsync()
                ' The nested collection gets this collection's root as its root and this
                ' collection, not the row, as its parent. Each row gets a fresh instance, so rows
                ' never share a resource list.
                vm.Diary_SelectPupilSummary_ResourceIDViewModelCollection = New Diary_SelectPupilSummary_ResourceIDViewModelCollection(Me.RootViewModel, Me)
                ' Filled from the nested model list carried on the same model m, so each row's
                ' resources come only from its own server record.
                Await vm.Diary_SelectPupilSummary_ResourceIDViewModelCollection.LoadListAsync(m.Diary_SelectPupilSummary_ResourceIDModelList)
            Next
            ' Raised once after the whole loop rather than once per row, so listeners are told
            ' about VmList a single time per successful load, after every row is ready.
            RaisePropertyChanged("VmList")
        End If
        ' Runs after both successful and failed replies. It asks the base to refresh with the
        ' current record moved to the first entry, so even a failed fetch resets the current
        ' position over whatever rows VmList still holds.
        RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToFirst)
    End Function

#End Region

End Class

' Provides the collection-level view model for a list of diary entries. It supplies localised
' column headings, lookup lists for the entries' coded fields, a display mode, and a chain of
' selection properties that starts at an activity plan year. Each heading first asks
' UserGetLabelDsc for a user-specific label under a key and otherwise falls back to
' XperiosLanguage with an English default. Each lookup list is read from ParentViewModel by
' property name when IsDependancyViewModel is True, and from this instance's own backing field
' otherwise. Selecting a plan year resets the current venue to the first entry of the venue list
' and turns editing off. The current venue's setter then raises change notifications for the
' teacher and pupil lists that follow from it.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Xperios.Client.PXClientHelper

Partial Public Class DiaryViewModelCollection

    Inherits ListBaseViewModelCollection(Of DiaryViewModel)

    ''' <summary>
    ''' Created together with the instance, so it begins as an empty list rather than Nothing, and
    ''' code that reads or adds to it needs no null check.
    ''' </summary>
    Dim MonthsLoaded As New List(Of String)

#Region " Properties "

#Region " Column Labels "

    ''' <summary>
    ''' Every heading property follows the same pattern. The key string appears three times: in the
    ''' IsLabel attribute, in the UserGetLabelDsc call and in the GetLanguageString call, and all
    ''' three must stay identical for the heading to resolve consistently. For example, with no user
    ''' override and no language entry for "AcademicYear", the getter returns the default "Academic
    ''' Year".
    ''' </summary>
    <IsLabel("AcademicYear")> Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            ' Starts as an empty string, so that a True return from UserGetLabelDsc that leaves
            ' the variable untouched yields "" rather than Nothing.
            Dim LabelDsc As String = ""
            ' LabelDsc is handed over as a variable so the call can fill it. Only a False result
            ' triggers the language lookup. A True result returns whatever the user-level lookup
            ' put there, even if that is empty.
            If UserGetLabelDsc("AcademicYear", LabelDsc) = False Then
                ' The second argument is the fallback text used when the language table has no
                ' entry for the key, so the heading is never left without wording.
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The key here is "AcademicYearTerm", not "AcademicYear". Reusing the previous key by mistake
    ''' would make the two headings show the same text.
    ''' </summary>
    <IsLabel("AcademicYearTerm")> Public ReadOnly Property AcademicYearTerm_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("AcademicYearTerm", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' There is no ActivityPlanYear lookup list in this class. This heading is only text, and the
    ''' selection of a plan year goes through SelectedActivityPlanYearViewModel further down.
    ''' </summary>
    <IsLabel("ActivityPlanYear")> Public ReadOnly Property ActivityPlanYear_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ActivityPlanYear", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("AdhocPayment")> Public ReadOnly Property AdhocPayment_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("AdhocPayment", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("AllDayEvent")> Public ReadOnly Property AllDayEvent_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("AllDayEvent", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Here the key and the default are the same word. Without an override or a language entry, the
    ''' heading reads exactly "Assessment".
    ''' </summary>
    <IsLabel("Assessment")> Public ReadOnly Property Assessment_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Assessment", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("BreakAllowance")> Public ReadOnly Property BreakAllowance_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("BreakAllowance", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("BreakAllowance", "Break Allowance")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The label key is "CentreID", while the matching lookup further down filters under the key
    ''' "Centre". The heading and the lookup do not share a key, so renaming one does not rename the
    ''' other.
    ''' </summary>
    <IsLabel("CentreID")> Public ReadOnly Property CentreID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CentreID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("ConsultationEventBooking")> Public ReadOnly Property ConsultationEventBooking_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ConsultationEventBooking", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("ConsultationEventSession")> Public ReadOnly Property ConsultationEventSession_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ConsultationEventSession", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("ContactCategory")> Public ReadOnly Property ContactCategory_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ContactCategory", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("Cost")> Public ReadOnly Property Cost_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Cost", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("CreditProcessed")> Public ReadOnly Property CreditProcessed_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CreditProcessed", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("CreditProcessed", "Credit Processed")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("CustomerConfirmed")> Public ReadOnly Property CustomerConfirmed_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CustomerConfirmed", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("CustomerConfirmed", "Customer Confirmed")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("CustomerDisputed")> Public ReadOnly Property CustomerDisputed_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CustomerDisputed", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("CustomerDisputed", "Customer Disputed")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("CustomerDisputedReason")> Public ReadOnly Property CustomerDisputedReason_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CustomerDisputedReason", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("CustomerDisputedReason", "Customer Disputed Reason")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("Description")> Public ReadOnly Property Description_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Description", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Follows the same override-then-language pattern. Adding a new heading means copying this
    ''' block and changing all three occurrences of the key together.
    ''' </summary>
    <IsLabel("DiaryEntryType")> Public ReadOnly Property DiaryEntryType_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DiaryEntryType", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("DiaryID")> Public ReadOnly Property DiaryID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DiaryID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("Duration")> Public ReadOnly Property Duration_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Duration", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("EventDelegate")> Public ReadOnly Property EventDelegate_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("EventDelegate", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("GroupMemberID")> Public ReadOnly Property GroupMemberID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("GroupMemberID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("LastNotification")> Public ReadOnly Property LastNotification_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("LastNotification", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("Location")> Public ReadOnly Property Location_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Location", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("MadeUp")> Public ReadOnly Property MadeUp_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("MadeUp", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("MakeUp")> Public ReadOnly Property MakeUp_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("MakeUp", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("MakeUp", "Make Up")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The default text "Original Diary ID" is shown only when both the user-level lookup and the
    ''' language table lack the "OriginalDiaryID" key.
    ''' </summary>
    <IsLabel("OriginalDiaryID")> Public ReadOnly Property OriginalDiaryID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("OriginalDiaryID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("OriginalDiaryID", "Original Diary ID")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("Owner")> Public ReadOnly Property Owner_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Owner", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("PayClaimProcessed")> Public ReadOnly Property PayClaimProcessed_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("PayClaimProcessed", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("PaymentType")> Public ReadOnly Property PaymentType_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("PaymentType", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("PupilOffset")> Public ReadOnly Property PupilOffset_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("PupilOffset", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilOffset", "Pupil Offset")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("RegisterKey")> Public ReadOnly Property RegisterKey_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("RegisterKey", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("Reminder")> Public ReadOnly Property Reminder_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Reminder", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The longest key in the set. The spaced default "Reminder Minutes Before Start" is what
    ''' appears if no translation has been registered under "ReminderMinutesBeforeStart".
    ''' </summary>
    <IsLabel("ReminderMinutesBeforeStart")> Public ReadOnly Property ReminderMinutesBeforeStart_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ReminderMinutesBeforeStart", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("SchoolID")> Public ReadOnly Property SchoolID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SchoolID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("SessionNo")> Public ReadOnly Property SessionNo_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SessionNo", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("StartDateTime")> Public ReadOnly Property StartDateTime_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("StartDateTime", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("Subject")> Public ReadOnly Property Subject_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Subject", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("SubLocation")> Public ReadOnly Property SubLocation_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SubLocation", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("TaskResult")> Public ReadOnly Property TaskResult_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TaskResult", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("TeacherContract")> Public ReadOnly Property TeacherContract_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TeacherContract", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The heading key is "TeacherID", while the teacher lookup list below filters under "Teacher".
    ''' These are two separate keys.
    ''' </summary>
    <IsLabel("TeacherID")> Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TeacherID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("TeachingGroup")> Public ReadOnly Property TeachingGroup_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TeachingGroup", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("TravelAllowance")> Public ReadOnly Property TravelAllowance_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TravelAllowance", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("TravelDistance")> Public ReadOnly Property TravelDistance_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TravelDistance", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("TuitionApplicant")> Public ReadOnly Property TuitionApplicant_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return LabelDsc
        End Get
    End Property
    <IsLabel("VenueRoom")> Public ReadOnly Property VenueRoom_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("VenueRoom", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' "Virtual" is used here only as a string key and a property-name prefix. As with the others,
    ''' the default text equals the key.
    ''' </summary>
    <IsLabel("Virtual")> Public ReadOnly Property Virtual_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Virtual", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            End If
            Return LabelDsc
        End Get
    End Property
#End Region

#Region " Properties "

    ''' <summary>
    ''' Counts the items whose ItemModelBase is set and reports added, modified or deleted. If that
    ''' count is not zero, it raises RootViewModel.UpdateStages by exactly one. The increment does
    ''' not depend on how many items changed: three modified entries still add 1, and no changed
    ''' entries add nothing.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        ' Without a root view model there is no counter to increment, so the method does nothing.
        If RootViewModel IsNot Nothing Then
            ' AndAlso short-circuits, so items with no ItemModelBase are skipped before
            ' IsAddedOrModifiedOrDeleted is read on them.
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lookup list for DiaryCollection.AcademicYear
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' In dependency mode the list is fetched from the parent by the literal name
            ' "AcademicYearLK". That string must match the parent's property name exactly.
            ' Otherwise the backing field is returned.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(ByVal value As List(Of LKAcademicYearViewModel))
            ' The setter always writes the backing field, but while IsDependancyViewModel is True
            ' the getter never reads that field. A value assigned here therefore only becomes
            ' visible once the instance is not in dependency mode.
            m_AcademicYearLK = value
        End Set
    End Property
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                ' Also delegated to the parent in dependency mode, so the parent supplies the
                ' filtered list itself and this instance's FilterLookup is not used.
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                ' Recomputed on every read by passing the column key and the full list to
                ' FilterLookup. Nothing here caches the result, so repeated reads repeat the
                ' filtering.
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lookup list for DiaryCollection.AcademicYearTerm
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AcademicYearTermLK")
            Else
                Return m_AcademicYearTermLK
            End If
        End Get
        Set(ByVal value As List(Of LKAcademicYearTermViewModel))
            m_AcademicYearTermLK = value
        End Set
    End Property
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AvailableAcademicYearTermLK")
            Else
                ' The filter key "AcademicYearTerm" matches the heading key above. The full list
                ' comes from AcademicYearTermLK, which may itself come from the parent.
                Return FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lookup list for DiaryCollection.Assessment
    ''' </summary>
    Public Property AssessmentLK As List(Of LKAssessmentViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAssessmentViewModel))("AssessmentLK")
            Else
                Return m_AssessmentLK
            End If
        End Get
        Set(ByVal value As List(Of LKAssessmentViewModel))
            m_AssessmentLK = value
        End Set
    End Property
    Private m_AssessmentLK As List(Of LKAssessmentViewModel)
    Public ReadOnly Property AvailableAssessmentLK As List(Of LKAssessmentViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAssessmentViewModel))("AvailableAssessmentLK")
            Else
                ' Uses the filter key "Assessment" against the full AssessmentLK list.
                Return FilterLookup(Of LKAssessmentViewModel)("Assessment", AssessmentLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lookup list for DiaryCollection.Centre
    ''' </summary>
    Public Property CentreLK As List(Of LKCentreViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKCentreViewModel))("CentreLK")
            Else
                Return m_CentreLK
            End If
        End Get
        Set(ByVal value As List(Of LKCentreViewModel))
            m_CentreLK = value
        End Set
    End Property
    Private m_CentreLK As List(Of LKCentreViewModel)
    Public ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKCentreViewModel))("AvailableCentreLK")
            Else
                ' The filter key passed is "Centre", not the "CentreID" heading key. FilterLookup
                ' is given whatever CentreLK returns, including Nothing if no list has been
                ' assigned.
                Return FilterLookup(Of LKCentreViewModel)("Centre", CentreLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lookup list for DiaryCollection.ConsultationEventBooking
    ''' </summary>
    Public Property ConsultationEventBookingLK As List(Of LKConsultationEventBookingViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKConsultationEventBookingViewModel))("ConsultationEventBookingLK")
            Else
                Return m_ConsultationEventBookingLK
            End If
        End Get
        Set(ByVal value As List(Of LKConsultationEventBookingViewModel))
            m_ConsultationEventBookingLK = value
        End Set
    End Property
    Private m_ConsultationEventBookingLK As List(Of LKConsultationEventBookingViewModel)
    Public ReadOnly Property AvailableConsultationEventBookingLK As List(Of LKConsultationEventBookingViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKConsultationEventBookingViewModel))("AvailableConsultationEventBookingLK")
            Else
                ' Both the full list and the filtered list follow the same two branches: the
                ' parent by name in dependency mode, or the local field and FilterLookup
                ' otherwise.
                Return FilterLookup(Of LKConsultationEventBookingViewModel)("ConsultationEventBooking", ConsultationEventBookingLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lookup list for DiaryCollection.ConsultationEventSession
    ''' </summary>
    Public Property ConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKConsultationEventSessionViewModel))("ConsultationEventSessionLK")
            Else
                Return m_ConsultationEventSessionLK
            End If
        End Get
        Set(ByVal value As List(Of LKConsultationEventSessionViewModel))
            m_ConsultationEventSessionLK = value
        End Set
    End Property
    Private m_ConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)
    Public ReadOnly Property AvailableConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKConsultationEventSessionViewModel))("AvailableConsultationEventSessionLK")
            Else
                Return FilterLookup(Of LKConsultationEventSessionViewModel)("ConsultationEventSession", ConsultationEventSessionLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lookup list for DiaryCollection.RegisterKey
    ''' </summary>
    Public Property RegisterKeyLK As List(Of LKRegisterKeyViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRegisterKeyViewModel))("RegisterKeyLK")
            Else
                Return m_RegisterKeyLK
            End If
        End Get
        Set(ByVal value As List(Of LKRegisterKeyViewModel))
            m_RegisterKeyLK = value
        End Set
    End Property
    Private m_RegisterKeyLK As List(Of LKRegisterKeyViewModel)
    Public ReadOnly Property AvailableRegisterKeyLK As List(Of LKRegisterKeyViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRegisterKeyViewModel))("AvailableRegisterKeyLK")
            Else
                ' The filter key matches the heading key "RegisterKey".
                Return FilterLookup(Of LKRegisterKeyViewModel)("RegisterKey", RegisterKeyLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lookup list for DiaryCollection.TaskResult
    ''' </summary>
    Public Property TaskResultLK As List(Of LKTaskResultViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTaskResultViewModel))("TaskResultLK")
            Else
                Return m_TaskResultLK
            End If
        End Get
        Set(ByVal value As List(Of LKTaskResultViewModel))
            m_TaskResultLK = value
        End Set
    End Property
    Private m_TaskResultLK As List(Of LKTaskResultViewModel)
    Public ReadOnly Property AvailableTaskResultLK As List(Of LKTaskResultViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTaskResultViewModel))("AvailableTaskResultLK")
            Else
                ' Filters TaskResultLK under the key "TaskResult", the same key the TaskResult
                ' heading uses.
                Return FilterLookup(Of LKTaskResultViewModel)("TaskResult", TaskResultLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lookup list for DiaryCollection.Teacher
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(ByVal value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
            Else
                ' The filter key is "Teacher", while the heading above uses "TeacherID". Each key
                ' feeds a different mechanism.
                Return FilterLookup(Of LKTeacherViewModel)("Teacher", TeacherLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Lookup list for DiaryCollection.TeacherContract
    ''' </summary>
    Public Property TeacherContractLK As List(Of LKTeacherContractViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherContractViewModel))("TeacherContractLK")
            Else
                Return m_TeacherContractLK
            End If
        End Get
        Set(ByVal value As List(Of LKTeacherContractViewModel))
            m_TeacherContractLK = value
        End Set
    End Property
    Private m_TeacherContractLK As List(Of LKTeacherContractViewModel)
    Public ReadOnly Property AvailableTeacherContractLK As List(Of LKTeacherContractViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKTeacherContractViewModel))("AvailableTeacherContractLK")
            Else
                ' The final lookup in the set. Adding another lookup means adding a full property,
                ' a backing field and an Available property, with the parent-side names kept in
                ' step.
                Return FilterLookup(Of LKTeacherContractViewModel)("TeacherContract", TeacherContractLK)
            End If
        End Get
    End Property

#End Region

#Region " ViewModel Collection Properties "

    ''' <summary>
    ''' Get a reference to the Lookup collection
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            ' Unlike the lookups, this always goes through ParentViewModel, whatever the
            ' dependency flag. DirectCast throws InvalidCastException if the parent does not
            ' implement IActivityServiceViewModel. If ParentViewModel is Nothing, the cast gives
            ' Nothing and the member access throws NullReferenceException.
            Return DirectCast(ParentViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The members have explicit values 0 to 3, so code that stores or compares the mode as an
    ''' Integer keeps working if members are reordered.
    ''' </summary>
    Public Enum DisplayModeEnum As Integer
        View = 0
        Edit = 1
        Add = 2
        PupilEdit = 3
    End Enum

    ''' <summary>
    ''' A new collection starts in View mode.
    ''' </summary>
    Private m_DisplayMode As DisplayModeEnum = DisplayModeEnum.View

    Public Property DisplayMode() As DisplayModeEnum
        Get
            Return m_DisplayMode
        End Get
        Set(ByVal Value As DisplayModeEnum)
            ' The notification is raised only when ChangePropertyValue reports that the value
            ' actually changed. Assigning the current mode again raises nothing.
            If ChangePropertyValue(m_DisplayMode, Value, "") Then
                RaisePropertyChanged("DisplayMode")
            End If
        End Set
    End Property

#Region " Venue / Pupil / Teacher Selection Properties "

#Region " Activity Plan Year List "

    Private m_SelectedActivityPlanYearViewModel As ActivityPlanYearViewModel
    Public Property SelectedActivityPlanYearViewModel() As ActivityPlanYearViewModel
        Get
            Return m_SelectedActivityPlanYearViewModel
        End Get
        Set(ByVal Value As ActivityPlanYearViewModel)
            ' Nothing further happens when the same plan year is assigned again. This means the
            ' current venue and the edit flag are reset only on a real change of selection.
            If ChangePropertyValue(m_SelectedActivityPlanYearViewModel, Value, "") Then
                RaisePropertyChanged("SelectedActivityPlanYearViewModel")
                ' The names of both dependent lists are raised right after the selection, so bound
                ' views re-read them for the new plan year.
                RaisePropertyChanged("ActivityPlanYearDiaryList")
                RaisePropertyChanged("ActivityPlanYearVenueDiaryList")
                ' The ?. operator gives Nothing when the venue list is Nothing, and FirstOrDefault
                ' gives Nothing when the list is empty. In both cases no venue is selected. The
                ' assignment goes through the CurrentVenueListViewModel setter, so its own
                ' notifications fire here.
                CurrentVenueListViewModel = ActivityPlanYearVenueDiaryList?.FirstOrDefault
                ' Runs after the venue has been reset, so every new plan-year selection leaves the
                ' collection with editing turned off.
                AllowEdit = False
            End If
        End Set
    End Property

#End Region

#Region " Activity Plan Year Venue List "

    Private m_CurrentVenueListViewModel As DiaryViewModel
    Public Property CurrentVenueListViewModel() As DiaryViewModel
        Get
            Return m_CurrentVenueListViewModel
        End Get
        Set(ByVal Value As DiaryViewModel)
            ' Raises its notifications only when the venue reference really changes. Assigning the
            ' same entry, or Nothing twice, raises nothing.
            If ChangePropertyValue(m_CurrentVenueListViewModel, Value, "") Then
                RaisePropertyChanged("CurrentVenueListViewModel")
                ' The teacher list for the current venue and the pupil list both depend on the
                ' selected venue, so their names are raised after the venue itself.
                RaisePropertyChanged("CurrentVenueDiary_TeacherDiaryList")
                RaisePropertyChanged("ActivityPlanYearPupilDiaryList")

                ' The task is started on the thread pool and not awaited, so the setter returns
                ' without waiting for it. Its function returns an already completed task.
                System.Threading.Tasks.Task.Run(
                    Function()

                        Return Task.CompletedTask

                    End Function)
            End If
        End Set
    End Property

#End Region

    Private m_DiaryItemsLoaded As Boolean

    Private m_DisplayDiaryView As Boolean

    ''' <summary>
    ''' A nullable Guid, so it starts as Nothing and can tell "no term chosen" apart from any actual
    ''' Guid value.
    ''' </summary>
    Private m_CurrentAcademicTerm As Guid?

    Private m_EditDiaryInfoViewModel As EditDiaryInfoViewModel

    Private m_AllowEdit As Boolean

#End Region

#End Region

    ''' <summary>
    ''' IsDependancyViewModel defaults to True. A caller that omits it gets an instance whose lookup
    ''' lists are all read from ParentViewModel.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        ' The root, the parent and the dependency flag are all assigned before InitialiseViewModel
        ' runs. Initialisation therefore already sees them.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ' Setup the view model list
        Me.ComplexViewModel = False

        ' Called last, after ComplexViewModel has been set to False, so initialisation runs with
        ' that setting in place.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Both totals start at zero for a new instance.
    ''' </summary>
    Private m_TotalRequired As Integer

    Private m_TotalEquiv As Integer

    ''' <summary>
    ''' Unlike the headings above, these labels are fixed English strings held in fields. They do
    ''' not go through UserGetLabelDsc or XperiosLanguage. The ParentSessionNo label starts as an
    ''' empty string.
    ''' </summary>
    Private _ParentSessionNo_ColLabel As String = ""
    Private _DayOfWeek_ColLabel As String = "Day"
    Private _PupilDuration_ColLabel As String = "Duration"
    Private _PupilTime_ColLabel As String = "Time"
    Private _StartTime_ColLabel As String = "Start"
    Private _EndTime_ColLabel As String = "End"
    Private _TeacherNames_ColLabel As String = "Teacher(s)"
    Private _Pupil_ColLabel As String = "Pupil"
    Private _SubjectDsc_ColLabel As String = "Subject"
    Private _Teacher_ColLabel As String = "Teacher"
    ''' <summary>
    ''' The "Type" and "Equiv" captions are short fixed texts. Changing them here does not affect
    ''' any language-table entry.
    ''' </summary>
    Private _ActivityPlanType_ColLabel As String = "Type"
    Private _ContactTimeEquiv_ColLabel As String = "Equiv"

End Class

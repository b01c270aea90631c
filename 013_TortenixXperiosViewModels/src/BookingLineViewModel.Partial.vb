' Exposes read-only values from several related lookup view models on a booking line: exam board
' centre, exam board grade, exam session time slot, additional information form and resource
' group. Each value is fetched through its LK relation property on every get, and nothing is
' cached. Most values come with a label property and a visibility flag. Labels ask the user hook
' first and then the language lookup. Visibility asks user code first and then a view-mode rule,
' which in RecordView may read the value itself and so depends on the relation being resolved.
' Design mode short-circuits every value property to a fixed placeholder.
Option Explicit On
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class BookingLineViewModel

    ''' <summary>
    ''' The label pattern used throughout: UserGetLabelDsc is asked first under the field's own key,
    ''' and only when it returns False is Result replaced by the language lookup. When the hook
    ''' returns True, whatever Result then holds is returned as is.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim Result As String = ""
            ' The override key carries the relation prefix, but the language key is the bare
            ' Archive. Every Archive label in this class therefore shares one translation while
            ' still being overridable one relation at a time.
            If Me.UserGetLabelDsc("Bursary2_Archive", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Visibility is resolved in tiers. An explicit Hide or Show from user code wins, and only
    ''' Notspecified falls through to the view-mode rule. Here the inner Select holds just Case
    ''' Else, so an unspecified field is visible in every mode.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Bursary2_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled members; such a value counts as hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the description through the ExamCentre relation on each get, so the value always
    ''' follows what ExamCentre_ExamBoardCentreLK returns at that moment.
    ''' </summary>
    <VSEditor("tblExamBoardCentre", "ExamBoardCentreDsc", MaxLength:=100)>
    Public ReadOnly Property ExamCentre_ExamBoardCentreDsc As String
        Get
            ' In design mode a fixed placeholder text is returned, so a designer surface can
            ' render the field without the relation being resolved.
            If Bootstrapper.IsDesignMode Then
                Return "(ExamBoardCentreDsc Value)"
            Else
                Dim Relation As LKExamBoardCentreViewModel = Me.ExamCentre_ExamBoardCentreLK
                ' A missing relation yields Nothing rather than a string, so callers must expect
                ' Nothing here.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.ExamBoardCentreDsc
            End If
        End Get
    End Property
    Public ReadOnly Property ExamCentre_ExamBoardCentreDsc_Label As String
        Get
            Dim Result As String = ""
            ' The override key is prefixed with ExamCentre, while the language key
            ' ExamBoardCentreDsc is unprefixed and could be reused by other relations.
            If Me.UserGetLabelDsc("ExamCentre_ExamBoardCentreDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ExamBoardCentreDsc", "Exam Board Centre")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamCentre_ExamBoardCentreDsc_Visible As Boolean
        Get
            ' Same tiers as the Archive flag, but here RecordView adds an emptiness test on the
            ' value.
            Select Case MyBase.UserCodeCheckVisibility("ExamCentre_ExamBoardCentreDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' VB string equality treats Nothing and "" as equal. A blank description
                        ' and a missing relation both hide the field in RecordView, while any
                        ' other view mode shows it.
                        Case ViewModelViewMode.RecordView : If Me.ExamCentre_ExamBoardCentreDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the ExamBoard key of the related exam board centre.
    ''' </summary>
    <VSEditor("tblExamBoardCentre", "ExamBoard")>
    Public ReadOnly Property ExamCentre_ExamBoard As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim Relation As LKExamBoardCentreViewModel = Me.ExamCentre_ExamBoardCentreLK
                ' The property is typed Guid, not Guid?, so Return Nothing gives the default Guid.
                ' A missing relation cannot be told apart from a default value stored on the
                ' relation.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.ExamBoard
            End If
        End Get
    End Property
    Public ReadOnly Property ExamCentre_ExamBoard_Label As String
        Get
            Dim Result As String = ""
            ' ExamCentre_ExamBoard and ExamBoardGrade_ExamBoard share the language key ExamBoard
            ' and differ only in their override keys.
            If Me.UserGetLabelDsc("ExamCentre_ExamBoard", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamCentre_ExamBoard_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamCentre_ExamBoard")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' No RecordView emptiness test here, so the field stays visible in every mode
                    ' even when the relation is missing.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ExamCentre_Archive_Label As String
        Get
            Dim Result As String = ""
            ' Shares the Archive language key with the other relations' Archive labels; only the
            ' override key ExamCentre_Archive is specific.
            If Me.UserGetLabelDsc("ExamCentre_Archive", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamCentre_Archive_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamCentre_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same relation-read pattern as the exam centre description, but through
    ''' ExamBoardGrade_ExamBoardGradeLK.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamBoardGradeDsc Value)"
            Else
                Dim Relation As LKExamBoardGradeViewModel = Me.ExamBoardGrade_ExamBoardGradeLK
                ' Nothing on a missing relation, which the RecordView test below counts as empty.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.ExamBoardGradeDsc
            End If
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' A blank or missing grade description hides the field in RecordView only.
                        Case ViewModelViewMode.RecordView : If Me.ExamBoardGrade_ExamBoardGradeDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads ExamBoard through the grade relation rather than the centre relation, so this value
    ''' and ExamCentre_ExamBoard can differ on the same line.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoard")>
    Public ReadOnly Property ExamBoardGrade_ExamBoard As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim Relation As LKExamBoardGradeViewModel = Me.ExamBoardGrade_ExamBoardGradeLK
                ' As with the centre's ExamBoard, a missing relation gives the default Guid, not a
                ' null.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.ExamBoard
            End If
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ExamBoard_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ExamBoardGrade_ExamBoard", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Visible in every mode when user code leaves it unspecified.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_Archive_Label As String
        Get
            Dim Result As String = ""
            ' Same shared Archive translation, overridable under the grade-specific key.
            If Me.UserGetLabelDsc("ExamBoardGrade_Archive", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_Archive_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamBoardGrade_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each of the time slot values below fetches ExamSessionTimeSlot_ExamSessionTimeSlotLK
    ''' separately on each get. Rendering this group re-reads the relation once per value, and again
    ''' from each RecordView visibility test.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "ExamSession")>
    Public ReadOnly Property ExamSessionTimeSlot_ExamSession As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim Relation As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
                ' Typed Guid, so a missing slot relation returns the default Guid.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.ExamSession
            End If
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSession_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_ExamSession", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSession_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamSessionTimeSlot_ExamSession")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Visible in every mode when unspecified, even with no slot relation.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSessionTimeSlot", "SlotTime")>
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000", DateTime)
            Else
                Dim Relation As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
                ' For a missing relation, Return Nothing gives the default DateTime.
                ' SlotTime_Visible compares against exactly that value.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.SlotTime
            End If
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Formatted As String
        Get
            Dim Result As String = ""
            ' When the user hook supplies no text, the slot time is formatted with the thread's
            ' CurrentUICulture rather than CurrentCulture. The abbreviated month name therefore
            ' follows the UI language.
            If Me.UserGetFormattedValue("ExamSessionTimeSlot_SlotTime", Result) = False Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year, so the time-of-day part of SlotTime is not shown.
                Result = $"{String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSessionTimeSlot_SlotTime)}"
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_SlotTime", Result) = False Then
                ' Override key ExamSessionTimeSlot_SlotTime, language key SlotTime.
                Result = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamSessionTimeSlot_SlotTime")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' A time-only VB date literal stands for midnight on the first day of
                        ' DateTime's range, which equals the default DateTime. Only a missing or
                        ' default slot time hides the field; a real slot at midnight on any other
                        ' day still shows.
                        Case ViewModelViewMode.RecordView : If Me.ExamSessionTimeSlot_SlotTime = #12:00:00 AM# Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSessionTimeSlot", "AvailableSpaces")>
    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces As System.Byte
        Get
            ' Design-mode placeholder; Byte values need no conversion for the literal 1.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim Relation As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
                ' Return Nothing in a Byte property yields 0, so a missing relation reads as zero
                ' available spaces.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.AvailableSpaces
            End If
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_AvailableSpaces", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamSessionTimeSlot_AvailableSpaces")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' No RecordView test, so zero available spaces are still displayed.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSessionTimeSlot", "AllocatedSpaces")>
    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim Relation As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
                ' A missing relation reads as 0 allocated spaces, the same as a slot with none
                ' allocated.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.AllocatedSpaces
            End If
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_AllocatedSpaces", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamSessionTimeSlot_AllocatedSpaces")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Visible in all modes when unspecified, including when the value is 0.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSessionTimeSlot", "Duration")>
    Public ReadOnly Property ExamSessionTimeSlot_Duration As System.Int32
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim Relation As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
                ' Int32 default: a missing relation reads as a duration of 0.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.Duration
            End If
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_Duration_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_Duration", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_Duration_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamSessionTimeSlot_Duration")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Zero hides the field in RecordView whether the relation is missing or
                        ' the stored duration is 0. For example, 0 hides and 45 shows; outside
                        ' RecordView both show.
                        Case ViewModelViewMode.RecordView : If Me.ExamSessionTimeSlot_Duration = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable, unlike the other Guid values in this class, so the absence of an applicant can be
    ''' represented directly.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "ExamSessionApplicant")>
    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim Relation As LKExamSessionTimeSlotViewModel = Me.ExamSessionTimeSlot_ExamSessionTimeSlotLK
                ' Here Return Nothing produces a Guid? with no value rather than a default Guid.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.ExamSessionApplicant
            End If
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot_ExamSessionApplicant", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ExamSessionTimeSlot_ExamSessionApplicant")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Is Nothing on a Guid? is true when it holds no value. The field hides in
                        ' RecordView when the relation is missing or supplies no applicant.
                        Case ViewModelViewMode.RecordView : If Me.ExamSessionTimeSlot_ExamSessionApplicant Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Values from the AdditionalInformationForm relation: description, form type and teacher flag.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                Dim Relation As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK
                ' Nothing on a missing relation; the RecordView test below treats it as blank.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.TortenixFormDsc
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", Result) = False Then
                ' The language key TortenixFormDsc is unprefixed, while the override key carries
                ' the AdditionalInformationForm prefix.
                Result = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' A blank description or missing form hides the field in RecordView.
                        Case ViewModelViewMode.RecordView : If Me.AdditionalInformationForm_TortenixFormDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As System.Int32
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim Relation As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK
                ' Int32 property, so a missing form relation reads as type 0. No case in the
                ' Formatted property below matches 0.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.TortenixFormType
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim Result As String = ""
            ' On success the hook's Result is returned at the end. On failure every branch returns
            ' directly from the Select, so Result is never used on that path.
            If Me.UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", Result) = False Then
                ' Maps the numeric type to fixed English text that is not passed through the
                ' language lookup. For example, 3 gives Exam Application, while 0 from a missing
                ' relation or any value above 8 gives an empty string.
                Select Case Me.AdditionalInformationForm_TortenixFormType
                    Case 1 : Return "Audition Application"
                    Case 2 : Return "Event Application"
                    Case 3 : Return "Exam Application"
                    Case 4 : Return "Group Application"
                    Case 5 : Return "Tuition Application"
                    Case 6 : Return "Hire Application"
                    Case 7 : Return "Record Card"
                    Case 8 : Return "Note Of Interest"
                    Case Else : Return ""
                End Select
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Type 0, including a missing relation, hides the field in RecordView.
                        ' That is the same case in which the formatted text is empty.
                        Case ViewModelViewMode.RecordView : If Me.AdditionalInformationForm_TortenixFormType = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The per-option flags have no view-mode rule and do not look at the current
    ''' TortenixFormType. When Notspecified, every option is visible in every mode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            ' The option name is appended to the field key, so each of the eight options matching
            ' cases 1 to 8 of the Formatted property can be hidden on its own by user code.
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            ' Same per-option rule as above, for case 2 of the Formatted property.
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            ' Per-option flag for case 3.
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            ' Per-option flag for case 4.
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            ' Per-option flag for case 5.
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            ' Per-option flag for case 6.
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            ' Per-option flag for case 7.
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            ' Per-option flag for case 8; an unhandled enum value still falls to False below.
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the form relation.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim Relation As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK
                ' Return Nothing in a Boolean property yields False, so a missing form reads the
                ' same as a form that disallows teacher viewing.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.AllowTeacherToView
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' No RecordView test, so the checkbox-style value shows in every mode even
                    ' when it is False.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("AdditionalInformationForm_Archive", Result) = False Then
                ' The fourth Archive label using the shared Archive translation; only the override
                ' key differs.
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Visible in every mode when unspecified.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the description through ResourceGroup_ResourceGroupLK on every get, using the same
    ''' design-mode and missing-relation handling as the other descriptions.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            Else
                Dim Relation As LKResourceGroupViewModel = Me.ResourceGroup_ResourceGroupLK
                ' Nothing when no resource group is related.
                If Relation Is Nothing Then Return Nothing : Else Return Relation.ResourceGroupDsc
            End If
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
        Get
            Dim Result As String = ""
            ' The override key is ResourceGroup_ResourceGroupDsc; otherwise the text comes from
            ' the language lookup under ResourceGroupDsc.
            If Me.UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return Result
        End Get
    End Property

End Class

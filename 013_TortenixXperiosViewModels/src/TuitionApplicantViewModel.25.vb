' Surfaces fields from three lookup records tied to a tuition applicant (a leave reason, a form
' and a prospectus item) as read-only properties of the view model. Each value property returns a
' design-time placeholder in design mode, reads the matching lookup view model, and returns a type
' default when that lookup is Nothing. Companion _Label properties let UserGetLabelDsc supply text
' first and fall back to XperiosLanguage with an English default. Companion _Visible properties
' let UserCodeCheckVisibility decide first; when it reports Notspecified, default rules apply, and
' some of them test the value property in ViewEditadd mode. Because of that, changing the empty
' default a value getter returns also changes when its field is hidden.
#If IS_WINDOWS Or IS_SERVER
Imports HtmlAgilityPack
#End If
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Reads ApplyToAuditions from the leave reason lookup. It gives False in design mode, when
    ''' LeaveReason_LeaveReasonLK is Nothing, and when the flag itself is False, so a caller cannot
    ''' tell a missing lookup from a cleared flag.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions As Boolean
        Get
            ' The design-mode test comes before the lookup is read, so a designer surface gets a
            ' fixed value without going through LeaveReason_LeaveReasonLK at all.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The lookup is read once into a local, so the Nothing test and the field read use the
            ' same instance even if the property returns a different object on a second call.
            Dim c As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
            If c Is Nothing Then
                Return False
            End If
            Return c.ApplyToAuditions
        End Get
    End Property

    ''' <summary>
    ''' Label text is resolved on every get, with nothing cached, so a changed override or language
    ''' takes effect on the next read.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label As String
        Get
            Dim s As String = ""
            ' UserGetLabelDsc is tried first with the prefixed field key. Only when it returns
            ' False is s replaced by the language string for the bare column key, with the English
            ' text as the fallback.
            If Not UserGetLabelDsc("LeaveReason_ApplyToAuditions", s) Then
                s = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Gives the default visibility for ApplyToAuditions when user code leaves the choice open.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code wins outright, whatever ViewMode is.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Neither mode branch does anything for this field, so Notspecified always
                    ' leads to True in both ViewEditadd and Viewonly.
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled above, and in that case the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same lookup pattern as ApplyToAuditions, but reads ApplyToExams. The result is False in
    ''' design mode or when there is no leave reason lookup.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing leave reason lookup gives False, which looks the same as a leave reason
            ' that does not apply to exams.
            Dim c As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
            If c Is Nothing Then
                Return False
            End If
            Return c.ApplyToExams
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToExams_Label As String
        Get
            Dim s As String = ""
            ' The override key "LeaveReason_ApplyToExams" and the language key "ApplyToExams" are
            ' separate, so an override can rename this label without touching the shared language
            ' entry.
            If Not UserGetLabelDsc("LeaveReason_ApplyToExams", s) Then
                s = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ApplyToExams has no value test. Under Notspecified the checkbox shows in both
    ''' modes, even when the lookup is missing and the value is False.
    ''' </summary>
    Public ReadOnly Property LeaveReason_ApplyToExams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads ApplyToStudies from the leave reason lookup. The design-mode and missing-lookup
    ''' defaults are both False.
    ''' </summary>
    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKLeaveReasonViewModel = LeaveReason_LeaveReasonLK
            If c Is Nothing Then
                Return False
            End If
            ' This line runs only after the Nothing test, so c is set here.
            Return c.ApplyToStudies
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim s As String = ""
            ' The label override is tried first, and the language string "ApplyToStudies" is used
            ' only when no override is given.
            If Not UserGetLabelDsc("LeaveReason_ApplyToStudies", s) Then
                s = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible As Boolean
        Get
            ' A Hide or Show from user code settles the result. Notspecified falls to the default
            ' below, which shows the field in both modes.
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The language key "Archive" is also used by AdditionalInformationForm_Archive_Label. Changing
    ''' that language string renames both labels, while the override keys stay separate per field.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("LeaveReason_Archive", s) Then
                s = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the leave reason Archive field defaults to shown under Notspecified. No value
    ''' property for it is read here, so it shows even when the lookup is missing.
    ''' </summary>
    Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the form description from the TortenixForm lookup. Design mode gets a readable
    ''' placeholder string, and a missing lookup gives Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            End If
            ' AdditionalInformationForm_TortenixFormLK is the single source for every
            ' AdditionalInformationForm_ value in this class, so all of those fields go empty
            ' together when it is Nothing.
            Dim c As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.TortenixFormDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim s As String = ""
            ' The override key is "AdditionalInformationForm_TortenixFormDsc", but the language
            ' fallback uses "TortenixFormDsc" with the default text "Tortenix Form".
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", s) Then
                s = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            ' The description field is the first here whose default visibility depends on its own
            ' value.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                            ' With Visual Basic's string = operator, Nothing compares equal to "".
                            ' A missing lookup (Nothing) and an empty description both hide the
                            ' field in ViewEditadd mode, while Viewonly still shows it.
                            If Me.AdditionalInformationForm_TortenixFormDsc = "" Then
                                Return False
                            End If
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the integer form type code. Design mode gives 1, which the formatter turns into
    ''' "Audition Application", and a missing lookup gives 0.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormType")>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim c As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
            If c Is Nothing Then
                Return 0
            End If
            ' The code is passed on as stored, with no range check. A value outside 1 to 8 is
            ' handled later by the formatter's fallback.
            Return c.TortenixFormType
        End Get
    End Property

    ''' <summary>
    ''' Turns the form type code into display text, and user code may supply its own text first.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Formatted As String
        Get
            Dim s As String = ""
            ' The Then branch is empty on purpose. When UserGetFormattedValue returns True,
            ' control skips the mapping and returns s as that call left it.
            If UserGetFormattedValue("AdditionalInformationForm_TortenixFormType", s) Then
            Else
                ' Fixed mapping of codes 1 to 8. For example, code 5 returns "Tuition Application"
                ' and code 8 returns "Note Of Interest". These strings are returned as written,
                ' not looked up through XperiosLanguage.
                Select Case Me.AdditionalInformationForm_TortenixFormType
                    Case 1
                        Return "Audition Application"
                    Case 2
                        Return "Event Application"
                    Case 3
                        Return "Exam Application"
                    Case 4
                        Return "Group Application"
                    Case 5
                        Return "Tuition Application"
                    Case 6
                        Return "Hire Application"
                    Case 7
                        Return "Record Card"
                    Case 8
                        Return "Note Of Interest"
                End Select
                ' Any code without a case, including the 0 a missing lookup yields, formats to an
                ' empty string instead of raising an error.
                Return ""
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Label As String
        Get
            Dim s As String = ""
            ' The label is looked up under "TortenixFormType" with "Tortenix Form Type" as the
            ' English default.
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormType", s) Then
                s = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Default visibility for the form type ties its hiding rule to the same 0 that means no
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                            ' A code of 0 hides the field in ViewEditadd. For example, no lookup
                            ' gives 0 here, so the field is hidden; a lookup with code 3 gives 3,
                            ' so it shows.
                            If Me.AdditionalInformationForm_TortenixFormType = 0 Then
                                Return False
                            End If
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the form type. It has no ViewMode branch and no value test, so
    ''' Notspecified shows the option whatever the current code is. Its key suffix matches the code
    ''' 1 text.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_AuditionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_AuditionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' As in the other visibility getters, a CheckVisibilityEnum value outside the three
            ' cases hides the option.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Audition option. The key suffix matches the code 2 text, and only user code
    ''' can hide it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_EventApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_EventApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility whose key suffix matches the code 3 text. Notspecified shows it in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_ExamApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_ExamApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility whose key suffix matches the code 4 text. It never reads
    ''' AdditionalInformationForm_TortenixFormType.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_GroupApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_GroupApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility whose key suffix matches the code 5 text. Hide, Show and Notspecified map
    ''' straight to False, True and True.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_TuitionApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_TuitionApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility whose key suffix matches the code 6 text. It takes the same three-way
    ''' decision as its siblings.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_HireApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_HireApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility whose key suffix matches the code 7 text.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_RecordCard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_RecordCard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility whose key suffix matches the code 8 text, the last mapped code.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads AllowTeacherToView from the form lookup. False covers design mode, a missing lookup
    ''' and a cleared flag alike.
    ''' </summary>
    <VSEditor("tblTortenixForm", "AllowTeacherToView")>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
            If c Is Nothing Then
                Return False
            End If
            Return c.AllowTeacherToView
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
        Get
            Dim s As String = ""
            ' The override is tried first, and otherwise the language string "AllowTeacherToView"
            ' is used with the spaced English default.
            If Not UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", s) Then
                s = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' No value test applies here, so under Notspecified the flag shows even when no form lookup
    ''' exists.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Shares the language key "Archive" with LeaveReason_Archive_Label but has its own override
    ''' key, so user code can label the two Archive fields differently.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_Archive", s) Then
                s = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the form's Archive field. Notspecified shows it in both modes, and only user
    ''' code can hide it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the Prospectus Guid from the prospectus item lookup as a nullable value. Design mode
    ''' returns a parsed Guid literal instead of Nothing, so a designer always sees a value.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Prospectus")>
    Public ReadOnly Property ProspectusItem_Prospectus As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                ' In a Guid? property, Nothing gives a value with no Guid, which is what the
                ' visibility test below checks for.
                Return Nothing
            End If
            Return c.Prospectus
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Prospectus_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusItem_Prospectus", s) Then
                ' The override key is "ProspectusItem_Prospectus", and the language key is just
                ' "Prospectus".
                s = XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Prospectus depends on whether the nullable value holds a Guid.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Prospectus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                            ' Is Nothing is true only when the Guid? has no value. This happens
                            ' when the lookup is missing or the stored Prospectus is Nothing, and
                            ' the field is then hidden in ViewEditadd.
                            If Me.ProspectusItem_Prospectus Is Nothing Then
                                Return False
                            End If
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads VenueID as a nullable Guid with the same design-mode and missing-lookup handling as
    ''' ProspectusItem_Prospectus.
    ''' </summary>
    <VSEditor("tblProspectusItem", "VenueID")>
    Public ReadOnly Property ProspectusItem_VenueID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.VenueID
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_VenueID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusItem_VenueID", s) Then
                ' The fallback text "Venue ID" is used only when no override label is given.
                s = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                            ' A VenueID with no value hides the field in edit/add mode, while
                            ' Viewonly still shows it.
                            If Me.ProspectusItem_VenueID Is Nothing Then
                                Return False
                            End If
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a non-nullable Guid, unlike its neighbours. Design mode returns a parsed
    ''' literal, and a missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ServiceType")>
    Public ReadOnly Property ProspectusItem_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                ' Returning Nothing from a non-nullable Guid property gives the default Guid value
                ' rather than a null, so callers always get a Guid.
                Return Nothing
            End If
            Return c.ServiceType
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ServiceType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusItem_ServiceType", s) Then
                s = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ServiceType_Visible As Boolean
        Get
            ' Unlike the nullable Guid fields, ServiceType has no emptiness test, so under
            ' Notspecified it shows in both modes even with no lookup.
            Select Case UserCodeCheckVisibility("ProspectusItem_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads HireAvailable from the prospectus item lookup. Design mode and a missing lookup both
    ''' give False.
    ''' </summary>
    <VSEditor("tblProspectusItem", "HireAvailable")>
    Public ReadOnly Property ProspectusItem_HireAvailable As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                Return False
            End If
            Return c.HireAvailable
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_HireAvailable_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusItem_HireAvailable", s) Then
                ' The override is tried first, and otherwise the language key "HireAvailable" is
                ' used with the default "Hire Available".
                s = XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the HireAvailable flag is always shown, whether it is True or False.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_HireAvailable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_HireAvailable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the AdditionalInformationForm Guid? from the prospectus item, not from the separate
    ''' TortenixForm lookup behind the AdditionalInformationForm_ properties above.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AdditionalInformationForm")>
    Public ReadOnly Property ProspectusItem_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                ' A missing prospectus item lookup gives a Guid? with no value, which hides the
                ' field in edit/add mode.
                Return Nothing
            End If
            Return c.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AdditionalInformationForm_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusItem_AdditionalInformationForm", s) Then
                ' The language key "AdditionalInformationForm" is used only when UserGetLabelDsc
                ' returns False.
                s = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                            ' In ViewEditadd the field is hidden when the nullable Guid has no
                            ' value, and Viewonly keeps it visible.
                            If Me.ProspectusItem_AdditionalInformationForm Is Nothing Then
                                Return False
                            End If
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the HireInformationForm Guid? with the same design-time literal and missing-lookup
    ''' Nothing as the other nullable Guid fields.
    ''' </summary>
    <VSEditor("tblProspectusItem", "HireInformationForm")>
    Public ReadOnly Property ProspectusItem_HireInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.HireInformationForm
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_HireInformationForm_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusItem_HireInformationForm", s) Then
                ' The default English label is "Hire Information Form".
                s = XperiosLanguage.GetLanguageString("HireInformationForm", "Hire Information Form")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_HireInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_HireInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                            ' A HireInformationForm with no value hides the field in ViewEditadd
                            ' mode only.
                            If Me.ProspectusItem_HireInformationForm Is Nothing Then
                                Return False
                            End If
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads RequestCurrentLevel from the prospectus item lookup. False stands for a cleared flag,
    ''' a missing lookup and design mode.
    ''' </summary>
    <VSEditor("tblProspectusItem", "RequestCurrentLevel")>
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                Return False
            End If
            Return c.RequestCurrentLevel
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusItem_RequestCurrentLevel", s) Then
                ' The override is tried first, and otherwise the language key
                ' "RequestCurrentLevel" is used.
                s = XperiosLanguage.GetLanguageString("RequestCurrentLevel", "Request Current Level")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' No value test applies, so under Notspecified the flag shows in both modes.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_RequestCurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AgeFrom is a Byte, so it holds 0 to 255. Design mode gives 1, a missing lookup gives 0, and
    ''' nothing here compares it with AgeTo.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeFrom")>
    Public ReadOnly Property ProspectusItem_AgeFrom As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                Return 0
            End If
            ' The Byte is returned as stored, and no range or ordering check against
            ' ProspectusItem_AgeTo is made.
            Return c.AgeFrom
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AgeFrom_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusItem_AgeFrom", s) Then
                s = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' AgeFrom has no zero test, so a 0 from a missing lookup is still shown under Notspecified.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads AgeTo as a Byte with the same design-mode value 1 and missing-lookup value 0 as
    ''' AgeFrom.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeTo")>
    Public ReadOnly Property ProspectusItem_AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                Return 0
            End If
            Return c.AgeTo
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AgeTo_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusItem_AgeTo", s) Then
                ' The default English label is "Age To".
                s = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Like AgeFrom, AgeTo stays visible under Notspecified even when its value is 0.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads FromSchoolYear as an Integer. Design mode gives 1, and a missing lookup gives 0.
    ''' </summary>
    <VSEditor("tblProspectusItem", "FromSchoolYear")>
    Public ReadOnly Property ProspectusItem_FromSchoolYear As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                Return 0
            End If
            Return c.FromSchoolYear
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_FromSchoolYear_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusItem_FromSchoolYear", s) Then
                ' The override key is "ProspectusItem_FromSchoolYear", and the language key is
                ' "FromSchoolYear".
                s = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case PageViewModeEnum.ViewEditadd
                            ' For an Integer, = Nothing compares with 0. A year of 0, including
                            ' the 0 from a missing lookup, hides the field in ViewEditadd, while a
                            ' year of 1 or more shows it.
                            If Me.ProspectusItem_FromSchoolYear = Nothing Then
                                Return False
                            End If
                        Case PageViewModeEnum.Viewonly
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads ToSchoolYear as an Integer with the same defaults as FromSchoolYear: 1 in design mode
    ''' and 0 when the prospectus item lookup is Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ToSchoolYear")>
    Public ReadOnly Property ProspectusItem_ToSchoolYear As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim c As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If c Is Nothing Then
                Return 0
            End If
            Return c.ToSchoolYear
        End Get
    End Property
End Class

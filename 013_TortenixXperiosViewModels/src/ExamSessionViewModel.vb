' Exposes the columns of an exam session record to data binding, each as a value property paired
' with label, visibility and tooltip companions, plus check-box or formatted companions for some
' columns. Each value getter tries sources in a fixed order: a design-time value, then the
' editable ItemModel, then the LKExamSessionViewModel lookup row read by column name, and finally
' the type's default. Setters write only through ItemModel. ChangePropertyValue decides whether
' anything changed, notifications go out for the value and its dependent companions, and
' PropertyModified is then called with the previous value. Label, visibility and tooltip text
' first try a user-defined override and fall back to built-in defaults. The fields hold lookup
' lists, selected lookup entries and related collections shared across this partial class.
Imports System.Collections.Generic
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Variables"


    ''' <summary>
    ''' Time slot view models for this session, held as shared state for the partial class.
    ''' </summary>
    Private _ExamSessionTimeSlotViewModelCollection As ExamSessionTimeSlotViewModelCollection
    ''' <summary>
    ''' Typed as this same class, so one exam session view model can point at another as its parent.
    ''' </summary>
    Private _ParentExtractViewModel As ExamSessionViewModel

    ''' <summary>
    ''' Lookup lists for the reference tables that this session's key columns point at. They are
    ''' separate members from the Available...LK lists that the check-box setters below consult.
    ''' </summary>
    Private _AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private _ActivityLevelLK As List(Of LKActivityLevelViewModel)
    Private _ActivitySectionLK As List(Of LKActivitySectionViewModel)

    Private _ExamBoardLK As List(Of LKExamBoardViewModel)
    Private _LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private _TortenixFormLK As List(Of LKTortenixFormViewModel)

    Private _ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private _VATCodeLK As List(Of LKVATCodeViewModel)
    Private _DiscountCodeLK As List(Of LKDiscountCodeViewModel)

    Private _LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private _EthnicGroupLK As List(Of LKEthnicGroupViewModel)
    Private _SubjectLK As List(Of LKSubjectViewModel)

    ''' <summary>
    ''' Selected lookup entry for each key column. Each name pairs the column with its lookup type,
    ''' so a column whose name differs from its list, such as AdditionalInformationForm, still shows
    ''' which list it selects from.
    ''' </summary>
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
    Private m_ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
    Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

#End Region

#Region "Table Columns"

    ''' <summary>
    ''' Required key column. Unlike the nullable columns below, it has no check-box companion, and a
    ''' missing source yields the Guid default rather than Nothing.
    ''' </summary>
    <VSEditor("tblExamSession", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' Design mode answers before any model is touched, so a designer can render the view
            ' without a loaded record.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYear
            ' Falls back to the read-only lookup row, which is read by the column name string.
            If LKExamSessionViewModel IsNot Nothing Then Return LKExamSessionViewModel.GetValue(Of Guid)("AcademicYear")
            ' Because the return type is Guid, Nothing converts to the type's default value, not
            ' to a null.
            Return Nothing
        End Get
        Set(value As Guid)
            ' Without ItemModel the assignment is dropped silently, so an instance backed only by
            ' the lookup row cannot be edited through this property.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.AcademicYear
                ' Notifications fire only when ChangePropertyValue reports a change. They include
                ' the matching selected-lookup property name, so a bound picker re-reads its
                ' selection.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' Runs whether or not the value changed, passing the value read before the write.
                PropertyModified("AcademicYear", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills result through its second argument and returns False when no user
    ''' label exists. In that case the language string keyed by the column name is used, with the
    ''' English text given as its default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AcademicYear", result) = False Then Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Hide gives False, while Show and Notspecified both give True, and any other enum value hides
    ''' the field. Unlike the optional columns, an empty value never hides this one.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An empty user tooltip falls through to the language default, not only a missing one.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AcademicYear")
            If result = "" Then result = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Optional key column where Nothing means no activity level is linked; ActivityLevel_IsChecked
    ''' toggles between linked and unlinked.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivityLevel")>
    Public Property ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' When ItemModel exists, its empty value is returned directly and the lookup row
                ' is not consulted.
                If (ItemModel.ActivityLevel.HasValue) Then Return ItemModel.ActivityLevel
                Return Nothing
            End If
            If LKExamSessionViewModel IsNot Nothing Then Return LKExamSessionViewModel.GetValue(Of Guid?)("ActivityLevel")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityLevel
                If (ChangePropertyValue(ItemModel.ActivityLevel, value, "ActivityLevel")) Then
                    RaisePropertyChanged("ActivityLevel")
                    ' _Visible is raised as well, because in Read mode visibility depends on
                    ' whether a value is present.
                    RaisePropertyChanged("ActivityLevel_Visible")
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
                PropertyModified("ActivityLevel", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityLevel", result) = False Then Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Check-box view of ActivityLevel, where checked means a level is linked.
    ''' </summary>
    Public Property ActivityLevel_IsChecked As Boolean
        Get
            Return ActivityLevel.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ActivityLevel.HasValue
            ' Unchecking clears the column through the ActivityLevel setter, which raises its own
            ' notifications and records its own change.
            If value = False Then
                ActivityLevel = Nothing
            Else
                ' With an empty list the message is shown and nothing is assigned, so the getter
                ' still reports unchecked and the box springs back.
                If AvailableActivityLevelLK.Count = 0 Then
                    DisplayMessage("Select " & ActivityLevel_Label, "No 'Activity Levels' found. Please close this form and define at least one 'Activity Level' in order to select this option")
                Else
                    ' Checking assigns the first available entry even if a level is already set.
                    ' With entries A, B, C and B selected, a True assignment selects A.
                    Me.ActivityLevel_ActivityLevelLK = AvailableActivityLevelLK.Item(0)
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
            End If
            ' Raised after either branch so the check box re-reads the real state, which stays
            ' unchecked after the message path.
            RaisePropertyChanged("ActivityLevel_IsChecked")
            RaisePropertyChanged("ActivityLevel_Visible")
            ' Records the prior checked state on every call, including a failed tick where the old
            ' and new states are equal.
            PropertyModified("ActivityLevel_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' With no user rule, a view in Read mode hides the field when no level is linked; any other
    ''' view mode shows it.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Only ViewModeEnum.Read is tested here; every other view mode falls
                            ' through to Return True.
                            If ActivityLevel.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ActivityLevel")
            If result = "" Then result = XperiosLanguage.GetLanguageString("ActivityLevel_ToolTip", "Enter Activity Level")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Optional link to an activity section, handled like ActivityLevel, with Nothing meaning
    ''' unlinked.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivitySection")>
    Public Property ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If (ItemModel.ActivitySection.HasValue) Then Return ItemModel.ActivitySection
                Return Nothing
            End If
            If LKExamSessionViewModel IsNot Nothing Then Return LKExamSessionViewModel.GetValue(Of Guid?)("ActivitySection")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivitySection
                If (ChangePropertyValue(ItemModel.ActivitySection, value, "ActivitySection")) Then
                    RaisePropertyChanged("ActivitySection")
                    ' _Visible depends on HasValue in Read mode, so it must be refreshed with the
                    ' value.
                    RaisePropertyChanged("ActivitySection_Visible")
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
                PropertyModified("ActivitySection", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivitySection", result) = False Then Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Ticking selects the first entry of AvailableActivitySectionLK and unticking clears the
    ''' column. With no sections defined, a message appears and the box stays unticked.
    ''' </summary>
    Public Property ActivitySection_IsChecked As Boolean
        Get
            Return ActivitySection.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ActivitySection.HasValue
            If value = False Then
                ActivitySection = Nothing
            Else
                ' AvailableActivitySectionLK must be non-empty before Item(0) is read, which this
                ' count check guarantees.
                If AvailableActivitySectionLK.Count = 0 Then
                    DisplayMessage("Select " & ActivitySection_Label, "No 'Activity Sections' found. Please close this form and define at least one 'Activity Section' in order to select this option")
                Else
                    Me.ActivitySection_ActivitySectionLK = AvailableActivitySectionLK.Item(0)
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
            End If
            RaisePropertyChanged("ActivitySection_IsChecked")
            RaisePropertyChanged("ActivitySection_Visible")
            ' The previous checked flag is recorded even when the tick failed because no sections
            ' exist.
            PropertyModified("ActivitySection_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' When no user rule applies, a section that is not linked is hidden in Read mode and shown
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ActivitySection.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivitySection_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ActivitySection")
            If result = "" Then result = XperiosLanguage.GetLanguageString("ActivitySection_ToolTip", "Enter Activity Section")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Optional link to a form. Its selected-lookup property is named after the form lookup type
    ''' rather than after the column.
    ''' </summary>
    <VSEditor("tblExamSession", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If (ItemModel.AdditionalInformationForm.HasValue) Then Return ItemModel.AdditionalInformationForm
                Return Nothing
            End If
            If LKExamSessionViewModel IsNot Nothing Then Return LKExamSessionViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.AdditionalInformationForm
                If (ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm")) Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    ' The raised name must match the selected-lookup property exactly, or a bound
                    ' picker will not refresh.
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
                PropertyModified("AdditionalInformationForm", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("AdditionalInformationForm", result) = False Then Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Check-box view of AdditionalInformationForm that follows the same tick and untick rules as
    ''' ActivityLevel_IsChecked.
    ''' </summary>
    Public Property AdditionalInformationForm_IsChecked As Boolean
        Get
            Return AdditionalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = AdditionalInformationForm.HasValue
            If value = False Then
                ' Clearing goes through the AdditionalInformationForm setter, so its own change
                ' notifications and tracking apply.
                AdditionalInformationForm = Nothing
            Else
                ' With no Tortenix Form available, the message is shown and
                ' AdditionalInformationForm stays Nothing, so the check box reverts.
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' Checking defaults to the first entry of AvailableTortenixFormLK.
                    Me.AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK.Item(0)
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            ' PropertyModified receives the old checked flag even when the empty-list path left
            ' the state unchanged.
            PropertyModified("AdditionalInformationForm_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' In Read mode with no user rule, the field is hidden when no form is linked.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If AdditionalInformationForm.HasValue = False Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AdditionalInformationForm")
            If result = "" Then result = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Free-text column whose VSEditor attribute declares a MaxLength of 10000 for the editor.
    ''' </summary>
    <VSEditor("tblExamSession", "Audience", MaxLength:=10000)>
    Public Property Audience As String
        Get
            ' Design mode shows a fixed sample string so the layout has visible text.
            If Bootstrapper.IsDesignMode Then Return "(Audience Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Audience
            If LKExamSessionViewModel IsNot Nothing Then Return LKExamSessionViewModel.GetValue(Of String)("Audience")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored before any other check, so a binding cannot null the column
            ' through this setter, while an empty string is still stored.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Audience
                If ChangePropertyValue(ItemModel.Audience, value, "Audience") Then
                    RaisePropertyChanged("Audience")
                End If
                PropertyModified("Audience", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Audience_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Audience", result) = False Then Return XperiosLanguage.GetLanguageString("Audience", "Audience")
            Return result
        End Get
    End Property
    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' VB string equality treats Nothing as equal to an empty string, so
                            ' both a null and a blank audience hide the field in Read mode.
                            If Audience = "" Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Audience_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Audience")
            If result = "" Then result = XperiosLanguage.GetLanguageString("Audience_ToolTip", "Enter Audience")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Uses the user formatter when it returns True; otherwise applies the standard currency
    ''' specifier in the current culture. For example, 12.5 under the en-GB culture gives £12.50.
    ''' </summary>
    Public ReadOnly Property CertificateCost_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("CertificateCost", result) = False Then Return String.Format("{0:c}", Me.CertificateCost)
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Money column with no check-box companion, where a missing source yields 0.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateCost")>
    Public Property CertificateCost As Decimal
        Get
            ' Design mode returns 1 so the formatted currency companion has a non-zero sample.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.CertificateCost
            If LKExamSessionViewModel IsNot Nothing Then Return LKExamSessionViewModel.GetValue(Of Decimal)("CertificateCost")
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.CertificateCost
                If ChangePropertyValue(ItemModel.CertificateCost, value, "CertificateCost") Then
                    RaisePropertyChanged("CertificateCost")
                    ' _Formatted is raised alongside the value because it is computed from
                    ' CertificateCost.
                    RaisePropertyChanged("CertificateCost_Formatted")
                End If
                PropertyModified("CertificateCost", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CertificateCost_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CertificateCost", result) = False Then Return XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
            Return result
        End Get
    End Property
    Public ReadOnly Property CertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Zero counts as empty, so with no user rule a view in Read mode hides
                            ' a cost of 0.
                            If CertificateCost = 0 Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CertificateCost_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("CertificateCost")
            If result = "" Then result = XperiosLanguage.GetLanguageString("CertificateCost_ToolTip", "Enter Certificate Cost")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Flag column where a missing source yields False.
    ''' </summary>
    <VSEditor("tblExamSession", "CertificateOffered")>
    Public Property CertificateOffered As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.CertificateOffered
            If LKExamSessionViewModel IsNot Nothing Then Return LKExamSessionViewModel.GetValue(Of Boolean)("CertificateOffered")
            Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.CertificateOffered
                If ChangePropertyValue(ItemModel.CertificateOffered, value, "CertificateOffered") Then
                    RaisePropertyChanged("CertificateOffered")
                End If
                PropertyModified("CertificateOffered", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CertificateOffered_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CertificateOffered", result) = False Then Return XperiosLanguage.GetLanguageString("CertificateOffered", "Certificate Offered")
            Return result
        End Get
    End Property
    ''' <summary>
    ''' There is no Read-mode test here, so a False flag stays visible unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property CertificateOffered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CertificateOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CertificateOffered_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("CertificateOffered")
            If result = "" Then result = XperiosLanguage.GetLanguageString("CertificateOffered_ToolTip", "Enter Certificate Offered")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Without a user formatter, the date is printed as a two-digit day, the abbreviated month name
    ''' and a two-digit year, separated by hyphens. The month name comes from CurrentUICulture,
    ''' whereas the currency format above uses the current culture.
    ''' </summary>
    Public ReadOnly Property CloseDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("CloseDate", result) = False Then Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.CloseDate)
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Date column where a missing source returns the default Date, which the Read-mode visibility
    ''' check treats as empty.
    ''' </summary>
    <VSEditor("tblExamSession", "CloseDate")>
    Public Property CloseDate As Date
        Get
            ' Design mode parses a fixed date string with CDate, which is culture-sensitive.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.CloseDate
            If LKExamSessionViewModel IsNot Nothing Then Return LKExamSessionViewModel.GetValue(Of Date)("CloseDate")
            Return Nothing
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date = ItemModel.CloseDate
                If ChangePropertyValue(ItemModel.CloseDate, value, "CloseDate") Then
                    RaisePropertyChanged("CloseDate")
                    ' _Formatted is refreshed with the value so a displayed date follows edits.
                    RaisePropertyChanged("CloseDate_Formatted")
                End If
                PropertyModified("CloseDate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CloseDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("CloseDate", result) = False Then Return XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            Return result
        End Get
    End Property
    Public ReadOnly Property CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Comparing with Nothing tests for the default Date value, so a
                            ' session with no stored close date is hidden in views in Read mode.
                            If CloseDate = Nothing Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CloseDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("CloseDate")
            If result = "" Then result = XperiosLanguage.GetLanguageString("CloseDate_ToolTip", "Enter Close Date")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same formatting rule as CloseDate_Formatted, applied to EndDate.
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("EndDate", result) = False Then Return String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.EndDate)
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Date column with the same source order as CloseDate; without a source it returns the default
    ''' Date.
    ''' </summary>
    <VSEditor("tblExamSession", "EndDate")>
    Public Property EndDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.EndDate
            If LKExamSessionViewModel IsNot Nothing Then Return LKExamSessionViewModel.GetValue(Of Date)("EndDate")
            Return Nothing
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date = ItemModel.EndDate
                If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                    RaisePropertyChanged("EndDate")
                    RaisePropertyChanged("EndDate_Formatted")
                End If
                PropertyModified("EndDate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property EndDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("EndDate", result) = False Then Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
            Return result
        End Get
    End Property
    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' As with CloseDate, only the default Date value counts as missing
                            ' here.
                            If EndDate = Nothing Then Return False
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EndDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("EndDate")
            If result = "" Then result = XperiosLanguage.GetLanguageString("EndDate_ToolTip", "Enter End Date")
            Return result
        End Get
    End Property

#End Region

#Region "IPupilActivityParentViewModel"

    ''' <summary>
    ''' Flag whose name marks whether pupil activity data has been loaded for this session.
    ''' </summary>
    Private m_PupilActivityLoaded As Boolean

    ''' <summary>
    ''' Grade and subject collections that belong to this exam session.
    ''' </summary>
    Private m_ExamSessionGradeViewModelCollection As ExamSessionGradeViewModelCollection
    Private m_ExamSessionSubjectViewModelCollection As ExamSessionSubjectViewModelCollection

    ''' <summary>
    ''' Subject currently chosen from the subject lookup, kept next to the attendee statistics view
    ''' model.
    ''' </summary>
    Private m_SelectedLKSubjectViewModel As LKSubjectViewModel
    Private m_AttendeesStatisticsViewModel As AttendeesStatisticsViewModel


    ''' <summary>
    ''' Selected tab index for the time slot part of the view.
    ''' </summary>
    Private m_TimeSlotSelectedTabIndex As Integer

    ''' <summary>
    ''' Ledger, diary, contact activity and activity plan collections linked to this session.
    ''' </summary>
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection

    ''' <summary>
    ''' Pupil activity records for this session, held under the parent-view-model role.
    ''' </summary>
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection


    ''' <summary>
    ''' Resource assignments for this session.
    ''' </summary>
    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

#End Region

End Class

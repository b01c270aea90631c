' Exposes one event record to the UI as bindable properties, reading each field from ItemModel
' when a model is loaded and otherwise from the LKEventViewModel lookup row, and writing changes
' only into ItemModel. Each field comes as a set: the value property, a _Label from the user label
' or the language table, a _ToolTip from the user tooltip or the language table, and a _Visible
' rule from UserCodeCheckVisibility. The optional Guid fields also have an _IsChecked switch that
' clears the value or selects the first available lookup entry. Setters raise change notifications
' for the value and for every property derived from it, then report the edit through
' PropertyModified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Windows.Input
Imports SkiaSharp
Imports Microsoft.VisualBasic.CompilerServices
Imports Tortenix.Xperios.Models.EventModel

Partial Public Class EventViewModel : Inherits RecordCardBaseViewModel(Of EventModel) : Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Private Variables"
    ''' <summary>
    ''' Holds the extra-details collection and another EventViewModel for this event; nothing in the
    ''' properties below reads them.
    ''' </summary>
    Private _EventExtraViewModelCollection As EventExtraViewModelCollection
    Private _ParentExtractViewModel As EventViewModel

    ''' <summary>
    ''' Lookup lists, one per LK view model type, from which related records can be picked for this
    ''' event.
    ''' </summary>
    Private _AcademicYearLK As List(Of LKAcademicYearViewModel)

    Private _ActivityCancelReasonLK As List(Of LKActivityCancelReasonViewModel)

    Private _ActivityLevelLK As List(Of LKActivityLevelViewModel)

    Private _ActivitySectionLK As List(Of LKActivitySectionViewModel)

    Private _CentreLK As List(Of LKCentreViewModel)

    Private _LedgerCodeLK As List(Of LKLedgerCodeViewModel)

    Private _TortenixFormLK As List(Of LKTortenixFormViewModel)

    Private _ReportDisciplineLK As List(Of LKReportDisciplineViewModel)

    Private _ServiceTypeLK As List(Of LKServiceTypeViewModel)

    Private _TeacherLK As List(Of LKTeacherViewModel)

    Private _UserLK As List(Of LKUserViewModel)

    Private _VATCodeLK As List(Of LKVATCodeViewModel)

    Private _VenueRoomLK As List(Of LKVenueRoomViewModel)

    Private _DiscountCodeLK As List(Of LKDiscountCodeViewModel)

    Private _LeaveReasonLK As List(Of LKLeaveReasonViewModel)

    Private _EthnicGroupLK As List(Of LKEthnicGroupViewModel)

    Private _SubjectLK As List(Of LKSubjectViewModel)

    Private _BursaryLK As List(Of LKBursaryViewModel)

#Region "Dependancy Properties"
    ''' <summary>
    ''' The selected lookup entry for each foreign-key field, named as field name then lookup list
    ''' name, matching the &lt;Field&gt;_&lt;List&gt; properties that the setters below raise change
    ''' notifications for.
    ''' </summary>
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel

    Private m_ActivityCancelReason_ActivityCancelReasonLK As LKActivityCancelReasonViewModel

    Private m_ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel

    Private m_ActivitySection_ActivitySectionLK As LKActivitySectionViewModel

    Private m_CentreID_CentreLK As LKCentreViewModel

    Private m_LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel

    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel

    Private m_ReportDiscipline_ReportDisciplineLK As LKReportDisciplineViewModel

    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

    Private m_PrimaryTeacherID_TeacherLK As LKTeacherViewModel

    Private m_CreatedBy_UserLK As LKUserViewModel

    Private m_ApprovedBy_UserLK As LKUserViewModel

    Private m_VATCode_VATCodeLK As LKVATCodeViewModel

#End Region

    ''' <summary>
    ''' Flag for whether the pupil activity collection has been loaded; the properties here never
    ''' read or set it.
    ''' </summary>
    Private m_PupilActivityLoaded As Boolean

    ''' <summary>
    ''' Child view models for this event. None of the properties below touch them.
    ''' </summary>
    Private m_DatabaseExtractViewModel As DatabaseExtractViewModel
    Private m_AttendeesStatisticsViewModel As AttendeesStatisticsViewModel

    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection

    Private m_DiaryViewModelCollection As DiaryViewModelCollection

    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection

    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection

    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

#End Region

#Region "Model Item Properies"

#Region "LKs"

#Region "OverCapacity Option"
    ''' <summary>
    ''' Builds the option list fresh on every read from CoreFunctions.GetEnumList and sorts it by
    ''' Value, so the options appear in order of their description text, not their enum order.
    ''' </summary>
    Public ReadOnly Property OverCapacityOptionEnums As IEnumerable(Of KeyValuePair(Of EventModel.OverCapacityOptionEnum, String))
        Get
            Dim resp = CoreFunctions.GetEnumList(Of EventModel.OverCapacityOptionEnum)()
            Return resp.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Compares each option's enum key, cast to Integer, with OverCapacityOption. If nothing
    ''' matches, FirstOrDefault returns the default pair, whose Value is Nothing. The property is
    ''' read-only, so a binding cannot change the option through it.
    ''' </summary>
    Public ReadOnly Property SelectedOverCapacityOption As KeyValuePair(Of EventModel.OverCapacityOptionEnum, String)
        Get
            Return OverCapacityOptionEnums.Where(Function(x) CType(x.Key, Integer) = OverCapacityOption).FirstOrDefault()
        End Get
    End Property
#End Region

#Region "Evidence Required"
    ''' <summary>
    ''' Same construction as OverCapacityOptionEnums: a new list on each read, sorted by
    ''' description.
    ''' </summary>
    Public ReadOnly Property EvidenceRequiredEnums As IEnumerable(Of KeyValuePair(Of EventModel.EvidenceRequiredEnum, String))
        Get
            Dim resp = CoreFunctions.GetEnumList(Of EventModel.EvidenceRequiredEnum)()
            Return resp.OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Unlike SelectedOverCapacityOption, this pair can be written. The getter always re-derives
    ''' the pair from EvidenceRequired, so the value that counts is EvidenceRequired and not the
    ''' pair last assigned.
    ''' </summary>
    Public Property SelectedEvidenceRequired As KeyValuePair(Of EventModel.EvidenceRequiredEnum, String)
        Get
            Return EvidenceRequiredEnums.Where(Function(x) CType(x.Key, Integer) = EvidenceRequired).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of EventModel.EvidenceRequiredEnum, String))
            ' Only the key is stored; the description half of the assigned pair is dropped and is
            ' looked up again on the next read.
            EvidenceRequired = value.Key
        End Set
    End Property
#End Region

#End Region

#Region "Access to Data Layer LKEvent"

#Region "AcademicYear"
    ''' <summary>
    ''' The VSEditor attribute links the property to the AcademicYear column of tblEvent. This is
    ''' the only Guid field here that is not nullable, so it has no _IsChecked switch.
    ''' </summary>
    <VSEditor("tblEvent", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' In design mode a fixed Guid is returned before ItemModel or LKEventViewModel is
            ' read, so the designer never needs loaded data.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Read order is ItemModel first, then the lookup row by column name. With neither
            ' present, Nothing gives the default Guid.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of System.Guid)("AcademicYear")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' With no ItemModel the assignment is ignored, so a view model backed only by
            ' LKEventViewModel is read-only.
            If ItemModel IsNot Nothing Then
                ' The old value is taken before ChangePropertyValue runs so that PropertyModified
                ' gets the value from before the edit.
                Dim bOldValue = ItemModel.AcademicYear
                If ChangePropertyValue(Of Guid)(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    ' The selected AcademicYear lookup entry depends on this Guid, so it is
                    ' refreshed too. AcademicYear_Visible is not raised because its result does
                    ' not depend on the value.
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' PropertyModified is called even when ChangePropertyValue reports no change, with
                ' True as its last argument.
                PropertyModified("AcademicYear", bOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills result and returns True when a user-defined label exists. Otherwise
    ''' the language string keyed by the field name is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear", result) Then
                result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A user visibility rule of Hide or Show wins. With no rule the field always shows, whatever
    ''' the view mode. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim iViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An empty user tooltip means there is none. The language lookup then uses the key with a
    ''' _ToolTip suffix, which keeps it apart from the label key.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AcademicYear")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "ActivityCancelReason"
    ''' <summary>
    ''' Nullable Guid field: Nothing means no cancel reason has been chosen, and both _IsChecked and
    ''' _Visible are derived from that.
    ''' </summary>
    <VSEditor("tblEvent", "ActivityCancelReason")>
    Public Property ActivityCancelReason As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' Returns Nothing explicitly when the model has no value, keeping "unset" apart
                ' from a real Guid.
                If ItemModel.ActivityCancelReason Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ActivityCancelReason
                End If
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Nullable(Of System.Guid))("ActivityCancelReason")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim bOldValue = ItemModel.ActivityCancelReason
                If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.ActivityCancelReason, value, "ActivityCancelReason") Then
                    RaisePropertyChanged("ActivityCancelReason")
                    ' In Normal view mode visibility follows whether a value is set, so _Visible
                    ' must be re-read whenever the value changes.
                    RaisePropertyChanged("ActivityCancelReason_Visible")
                    RaisePropertyChanged("ActivityCancelReason_ActivityCancelReasonLK")
                End If
                PropertyModified("ActivityCancelReason", bOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityCancelReason_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityCancelReason", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is not stored; it is true exactly when ActivityCancelReason has a value.
    ''' </summary>
    Public Property ActivityCancelReason_IsChecked As Boolean
        Get
            Return ActivityCancelReason IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Records the checked state from before the edit for PropertyModified.
            Dim bOldValue = ActivityCancelReason IsNot Nothing
            If Not value Then
                ' Clearing goes through the ActivityCancelReason setter, so the value, visibility
                ' and lookup notifications are raised there.
                ActivityCancelReason = Nothing
            Else
                ' With no reasons to choose from the value stays Nothing. For example, with 0
                ' available reasons a tick shows the message, IsChecked still reads False, and the
                ' notification below makes the bound checkbox go back to unticked.
                If AvailableActivityCancelReasonLK.Count = 0 Then
                    DisplayMessage("Select " + ActivityCancelReason_Label, "No 'Activity Cancel Reasons' found. Please close this form and define at least one 'Activity Cancel Reason' in order to select this option")
                Else
                    ' Checking selects the first available lookup entry through the lookup
                    ' property instead of assigning a Guid directly here.
                    Me.ActivityCancelReason_ActivityCancelReasonLK = AvailableActivityCancelReasonLK(0)
                    RaisePropertyChanged("ActivityCancelReason_ActivityCancelReasonLK")
                End If
            End If
            ' Raised whatever branch ran, so the binding always re-reads the derived state,
            ' including when the tick was refused.
            RaisePropertyChanged("ActivityCancelReason_IsChecked")
            RaisePropertyChanged("ActivityCancelReason_Visible")
            ' Reported as its own property, separate from the PropertyModified call that the
            ' ActivityCancelReason setter makes when clearing.
            PropertyModified("ActivityCancelReason_IsChecked", bOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Without a user rule, Normal view mode shows the field only when a reason is set. For
    ''' example, Normal with Nothing gives False. Any other view mode always shows it, so the value
    ''' can be entered.
    ''' </summary>
    Public ReadOnly Property ActivityCancelReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This dependence on the value is why the ActivityCancelReason setter and the
                    ' _IsChecked setter both raise ActivityCancelReason_Visible.
                    If ViewMode = CoreViewModelModeEnum.Normal Then
                        If ActivityCancelReason Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityCancelReason_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ActivityCancelReason")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ActivityCancelReason_ToolTip", "Enter Activity Cancel Reason")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "ActivityLevel"
    ''' <summary>
    ''' Nullable lookup field with the same read, write and notification pattern as
    ''' ActivityCancelReason, backed by the ActivityLevel column.
    ''' </summary>
    <VSEditor("tblEvent", "ActivityLevel")>
    Public Property ActivityLevel As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.ActivityLevel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ActivityLevel
                End If
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Nullable(Of System.Guid))("ActivityLevel")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                ' The previous level, possibly Nothing, is kept for PropertyModified before the
                ' model is changed.
                Dim bOldValue = ItemModel.ActivityLevel
                If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.ActivityLevel, value, "ActivityLevel") Then
                    RaisePropertyChanged("ActivityLevel")
                    RaisePropertyChanged("ActivityLevel_Visible")
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
                PropertyModified("ActivityLevel", bOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityLevel", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' True exactly when ActivityLevel has a value. Setting True picks the first entry of
    ''' AvailableActivityLevelLK, and setting False clears the level.
    ''' </summary>
    Public Property ActivityLevel_IsChecked As Boolean
        Get
            Return ActivityLevel IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim bOldValue = ActivityLevel IsNot Nothing
            If Not value Then
                ActivityLevel = Nothing
            Else
                ' An empty level list leaves the value unset and only shows the message, so the
                ' getter still returns False after a tick.
                If AvailableActivityLevelLK.Count = 0 Then
                    DisplayMessage("Select " + ActivityLevel_Label, "No 'Activity Levels' found. Please close this form and define at least one 'Activity Level' in order to select this option")
                Else
                    Me.ActivityLevel_ActivityLevelLK = AvailableActivityLevelLK(0)
                    RaisePropertyChanged("ActivityLevel_ActivityLevelLK")
                End If
            End If
            RaisePropertyChanged("ActivityLevel_IsChecked")
            RaisePropertyChanged("ActivityLevel_Visible")
            PropertyModified("ActivityLevel_IsChecked", bOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Shown in Normal mode only when a level is set, unless a user rule overrides it. Every other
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
                    If ViewMode = CoreViewModelModeEnum.Normal Then
                        If ActivityLevel Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ActivityLevel")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ActivityLevel_ToolTip", "Enter Activity Level")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "ActivitySection"
    ''' <summary>
    ''' Same pattern for the ActivitySection column: an optional Guid, with Nothing meaning no
    ''' section.
    ''' </summary>
    <VSEditor("tblEvent", "ActivitySection")>
    Public Property ActivitySection As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.ActivitySection Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ActivitySection
                End If
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Nullable(Of System.Guid))("ActivitySection")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim bOldValue = ItemModel.ActivitySection
                If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.ActivitySection, value, "ActivitySection") Then
                    ' The value, the visibility and the selected lookup entry all depend on the
                    ' section, so all three are raised together.
                    RaisePropertyChanged("ActivitySection")
                    RaisePropertyChanged("ActivitySection_Visible")
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
                PropertyModified("ActivitySection", bOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivitySection", result) Then
                result = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Derived from ActivitySection: ticking selects the first entry of AvailableActivitySectionLK,
    ''' and unticking sets the section to Nothing through its setter.
    ''' </summary>
    Public Property ActivitySection_IsChecked As Boolean
        Get
            Return ActivitySection IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim bOldValue = ActivitySection IsNot Nothing
            If Not value Then
                ActivitySection = Nothing
            Else
                If AvailableActivitySectionLK.Count = 0 Then
                    ' The dialog title is built from the current label, so a user-defined label
                    ' also appears in this message.
                    DisplayMessage("Select " + ActivitySection_Label, "No 'Activity Sections' found. Please close this form and define at least one 'Activity Section' in order to select this option")
                Else
                    Me.ActivitySection_ActivitySectionLK = AvailableActivitySectionLK(0)
                    RaisePropertyChanged("ActivitySection_ActivitySectionLK")
                End If
            End If
            RaisePropertyChanged("ActivitySection_IsChecked")
            RaisePropertyChanged("ActivitySection_Visible")
            PropertyModified("ActivitySection_IsChecked", bOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Shown in Normal mode only when a section is set, unless a user rule decides otherwise.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CoreViewModelModeEnum.Normal Then
                        If ActivitySection Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ActivitySection")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ActivitySection_ToolTip", "Enter Activity Section")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "AdditionalInformationForm"
    ''' <summary>
    ''' Optional Guid that refers to an entry of the TortenixForm lookup. The selected-entry
    ''' notification below uses that lookup's name, not the field's.
    ''' </summary>
    <VSEditor("tblEvent", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.AdditionalInformationForm Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.AdditionalInformationForm
                End If
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Nullable(Of System.Guid))("AdditionalInformationForm")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim bOldValue = ItemModel.AdditionalInformationForm
                If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                    RaisePropertyChanged("AdditionalInformationForm")
                    RaisePropertyChanged("AdditionalInformationForm_Visible")
                    ' The related lookup property is named after TortenixFormLK, so this
                    ' notification must keep that name to refresh the selected form.
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
                PropertyModified("AdditionalInformationForm", bOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", result) Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return result
        End Get
    End Property

    Public Property AdditionalInformationForm_IsChecked As Boolean
        Get
            Return AdditionalInformationForm IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Same sequence as ActivityCancelReason_IsChecked, except that the choices come
            ' from AvailableTortenixFormLK and the first form found is selected.
            Dim bOldValue = AdditionalInformationForm IsNot Nothing
            If Not value Then
                AdditionalInformationForm = Nothing
            Else
                ' With no forms available, ticking leaves AdditionalInformationForm as Nothing,
                ' and the checkbox reverts when the binding re-reads IsChecked.
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " + AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    Me.AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            PropertyModified("AdditionalInformationForm_IsChecked", bOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same visibility rule as the other optional lookups: in Normal mode it is hidden while no
    ''' form is chosen.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = CoreViewModelModeEnum.Normal Then
                        If AdditionalInformationForm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AdditionalInformationForm")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm_ToolTip", "Enter Additional Information Form")
            End If
            Return result
        End Get
    End Property

#End Region

#Region "AgeFrom"
    ''' <summary>
    ''' Byte field, so the age range is 0 to 255, and assigning a value outside that range fails in
    ''' the conversion before the setter runs.
    ''' </summary>
    <VSEditor("tblEvent", "AgeFrom")>
    Public Property AgeFrom As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the constant 1 without touching any data.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.AgeFrom
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of System.Byte)("AgeFrom")
            Else
                ' With no model and no lookup row, Nothing converts to 0 for a Byte.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim bOldValue = ItemModel.AgeFrom
                ' No other property depends on AgeFrom here, so only its own change notification
                ' is raised.
                If ChangePropertyValue(Of Byte)(ItemModel.AgeFrom, value, "AgeFrom") Then
                    RaisePropertyChanged("AgeFrom")
                End If
                PropertyModified("AgeFrom", bOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AgeFrom", result) Then
                result = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' As with AcademicYear, an unspecified rule always shows the field in every view mode, because
    ''' it has no optional state to hide.
    ''' </summary>
    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim iViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip uses the AgeFrom_ToolTip language key when no user tooltip is set.
    ''' </summary>
    Public ReadOnly Property AgeFrom_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("AgeFrom")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AgeFrom_ToolTip", "Enter Age From")
            End If
            Return result
        End Get
    End Property

#End Region

#End Region

#End Region

End Class

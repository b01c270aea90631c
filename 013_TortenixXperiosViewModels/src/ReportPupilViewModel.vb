' Exposes one report-pupil record to a bound UI as change-tracked properties over a
' ReportPupilModel. Each getter reads ItemModel when one is set, otherwise falls back to
' LKReportPupilViewModel, and in design mode returns a fixed value without touching either. Each
' setter writes through ChangePropertyValue and raises notifications for the value and the display
' properties that depend on it. It then flags the item model, this view model and, when attached,
' ParentCollection as modified, and records the old value with PropertyModified. Companion _Label,
' _ToolTip, _Visible and _IsChecked properties let user code override text and visibility before
' falling back to language strings and view-mode rules.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ReportPupilViewModel
    Inherits ListModifyItemBaseViewModel

#Region "viewmodel list definitions"
    ''' <summary>
    ''' List of report-period lookup view models, held beside the single
    ''' m_ReportPeriod_ReportPeriodLK entry for this record's own period; m_TeacherLK plays the same
    ''' role for teachers.
    ''' </summary>
    Private m_ReportPeriodLK As List(Of LKReportPeriodViewModel)
    Private m_TeacherLK As List(Of LKTeacherViewModel)
#End Region

#Region "Local and source properties"

#End Region

#Region "Lookup properties - for database lookups."
    ''' <summary>
    ''' One lookup view model per foreign-key property below. The setters raise change notifications
    ''' under these field names with the m_ prefix dropped, for example
    ''' AuditionApplicant_AuditionApplicantLK, so anything bound to the lookup re-reads when the key
    ''' changes.
    ''' </summary>
    Private m_AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
    Private m_ReportAuthorisedBy_ContactLK As LKContactViewModel
    Private m_EventDelegate_EventDelegateLK As LKEventDelegateViewModel
    Private m_GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
    Private m_ReportPeriod_ReportPeriodLK As LKReportPeriodViewModel
    Private m_StudyMember_StudyMemberLK As LKStudyMemberViewModel
    Private m_ReportTeacherID_TeacherLK As LKTeacherViewModel
    Private m_TuitionApplicant_TuitionApplicantLK As LKTuitionApplicantViewModel
#End Region

    ''' <summary>
    ''' Rebuilt on every read from CoreFunctions.GetEnumList and sorted by display text rather than
    ''' by enum value, so the order of the choices follows the text.
    ''' </summary>
    Public ReadOnly Property SourceTypeEnums As IEnumerable(Of KeyValuePair(Of ReportPupilModel.SourceTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of ReportPupilModel.SourceTypeEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property


    ''' <summary>
    ''' Maps the integer SourceType to its enum and text pair for a picker. When SourceType is
    ''' Nothing or matches no enum member, FirstOrDefault yields the default pair, whose Value is
    ''' Nothing. Setting stores only the key, widened to Integer, through SourceType, so the usual
    ''' change tracking runs.
    ''' </summary>
    Public Property SelectedSourceType As KeyValuePair(Of ReportPupilModel.SourceTypeEnum, String)
        Get
            ' AndAlso short-circuits, so SourceType.Value is never read while SourceType is
            ' Nothing.
            Return SourceTypeEnums.Where(Function(x) SourceType.HasValue AndAlso CInt(x.Key) = SourceType.Value).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of ReportPupilModel.SourceTypeEnum, String))
            SourceType = value.Key
        End Set
    End Property

#Region "Parent Collection && Item Model"
    ''' <summary>
    ''' Casts the base ParentListCollection to its concrete type; CType throws if the base holds a
    ''' different collection type. The setters below touch it only when Attached is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ReportPupilViewModelCollection
        Get
            Return CType(ParentListCollection, ReportPupilViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase. Assigning stores the model in the base, and every getter and
    ''' setter below reads or writes through it.
    ''' </summary>
    Public Property ItemModel As ReportPupilModel
        Get
            Return CType(ItemModelBase, ReportPupilModel)
        End Get
        Set(value As ReportPupilModel)
            ItemModelBase = value
        End Set
    End Property


#End Region

#Region "properties"

    ''' <summary>
    ''' Nullable foreign key. When ItemModel exists but its value is Nothing, the inner If falls
    ''' through and the getter ends returning Nothing, without consulting the lookup. The lookup is
    ''' read only when there is no ItemModel at all.
    ''' </summary>
    <vsEditor("tblReportPupil", "AuditionApplicant")>
    Public Property AuditionApplicant As Guid?
        Get
            ' Checked first, so design-time rendering never reads the model or the lookup.
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.AuditionApplicant IsNot Nothing Then Return ItemModel.AuditionApplicant
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Guid?)(NameOf(AuditionApplicant))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' With no ItemModel the assignment is silently dropped: nothing is stored, raised or
            ' flagged.
            If ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue so that PropertyModified receives the value held
                ' before this assignment.
                Dim curVal As Guid? = ItemModel.AuditionApplicant
                ' Notifications fire only when ChangePropertyValue reports a change.
                ' AuditionApplicant_Visible is refreshed because, in view mode, visibility depends
                ' on whether a value is present.
                If ChangePropertyValue(ItemModel.AuditionApplicant, value, NameOf(AuditionApplicant)) Then
                    RaisePropertyChanged(NameOf(AuditionApplicant))
                    RaisePropertyChanged(NameOf(AuditionApplicant_Visible))
                    ' A literal string rather than NameOf, so renaming the lookup property needs
                    ' this text changed by hand.
                    RaisePropertyChanged("AuditionApplicant_AuditionApplicantLK")
                    'raise events on any depedant properties
                End If
                ' Runs whether or not the value changed, so assigning the same value again still
                ' marks the model, this view model and an attached parent collection as modified,
                ' and still logs the call.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The final True argument is passed on every tracked property in this class.
                PropertyModified(Of Guid?)(NameOf(AuditionApplicant), curVal, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc may supply the caption through its ByRef argument. When it returns False,
    ''' the language string keyed by the property name is used, with the English text as its
    ''' default.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(AuditionApplicant), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString(NameOf(AuditionApplicant), "Audition Applicant")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checked means a value is present.
    ''' </summary>
    Public Property AuditionApplicant_IsChecked As Boolean
        Get
            Return (AuditionApplicant IsNot Nothing)
        End Get
        Set(value As Boolean)
            ' prevValue is taken before any clearing so the logged old state is the one before the
            ' change.
            Dim prevValue As Boolean
            Dim emptyValue As Guid?
            prevValue = (AuditionApplicant IsNot Nothing)
            ' The True branch is empty because checking cannot supply a key value; only unchecking
            ' edits AuditionApplicant, clearing it through its own setter and so through full
            ' change tracking.
            If value Then
            Else
                emptyValue = Nothing
                AuditionApplicant = emptyValue
            End If
            ' Raised on both paths, including when unchecking found nothing to clear, so the check
            ' box and visibility always refresh after a click.
            RaisePropertyChanged(NameOf(AuditionApplicant_IsChecked))
            RaisePropertyChanged(NameOf(AuditionApplicant_Visible))
            PropertyModified(Of Boolean)(NameOf(AuditionApplicant_IsChecked), prevValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User code decides first: Hide gives False and Show gives True. With Notspecified, view mode
    ''' shows the field only when it has a value, and every other mode shows it; any other result
    ''' hides it. For example, Notspecified in view mode with AuditionApplicant Nothing gives False,
    ''' while the same in any other mode gives True.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.view
                            Return AuditionApplicant IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An empty user tooltip falls back to the language string keyed AuditionApplicant_ToolTip.
    ''' VB's = treats Nothing as equal to an empty string, so a Nothing result also falls back.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(AuditionApplicant))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("AuditionApplicant_ToolTip", "Enter Audition Applicant")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Same read and write pattern as AuditionApplicant, including the getter fall-through when
    ''' ItemModel holds Nothing.
    ''' </summary>
    <vsEditor("tblReportPupil", "EventDelegate")>
    Public Property EventDelegate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.EventDelegate IsNot Nothing Then Return ItemModel.EventDelegate
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Guid?)(NameOf(EventDelegate))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim curVal As Guid? = ItemModel.EventDelegate
                ' EventDelegate_Visible and the EventDelegate_EventDelegateLK lookup refresh only
                ' on a real change; the modified flags below are set either way.
                If ChangePropertyValue(ItemModel.EventDelegate, value, NameOf(EventDelegate)) Then
                    RaisePropertyChanged(NameOf(EventDelegate))
                    RaisePropertyChanged(NameOf(EventDelegate_Visible))
                    RaisePropertyChanged("EventDelegate_EventDelegateLK")
                    'raise events on any depedant properties
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)(NameOf(EventDelegate), curVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EventDelegate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(EventDelegate), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString(NameOf(EventDelegate), "Event Delegate")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unchecking routes through the EventDelegate setter, which raises EventDelegate_Visible only
    ''' on a real change. The extra raise here also covers the case where the value was already
    ''' Nothing.
    ''' </summary>
    Public Property EventDelegate_IsChecked As Boolean
        Get
            Return (EventDelegate IsNot Nothing)
        End Get
        Set(value As Boolean)
            Dim prevValue As Boolean
            Dim emptyValue As Guid?
            prevValue = (EventDelegate IsNot Nothing)
            If value Then
            Else
                emptyValue = Nothing
                EventDelegate = emptyValue
            End If
            RaisePropertyChanged(NameOf(EventDelegate_IsChecked))
            RaisePropertyChanged(NameOf(EventDelegate_Visible))
            PropertyModified(Of Boolean)(NameOf(EventDelegate_IsChecked), prevValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In view mode with no user override, the field is hidden whenever EventDelegate is Nothing.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDelegate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.view
                            Return EventDelegate IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key EventDelegate_ToolTip when user code gives no tooltip.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(EventDelegate))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("EventDelegate_ToolTip", "Enter Event Delegate")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Nullable key following the AuditionApplicant pattern; its lookup notification drops the ID
    ''' suffix, GroupMemberID_GroupMemberLK.
    ''' </summary>
    <vsEditor("tblReportPupil", "GroupMemberID")>
    Public Property GroupMemberID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.GroupMemberID IsNot Nothing Then Return ItemModel.GroupMemberID
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Guid?)(NameOf(GroupMemberID))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim curVal As Guid? = ItemModel.GroupMemberID
                ' Order matters: curVal is captured above before this call changes the model.
                If ChangePropertyValue(ItemModel.GroupMemberID, value, NameOf(GroupMemberID)) Then
                    RaisePropertyChanged(NameOf(GroupMemberID))
                    RaisePropertyChanged(NameOf(GroupMemberID_Visible))
                    RaisePropertyChanged("GroupMemberID_GroupMemberLK")
                    'raise events on any depedant properties
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)(NameOf(GroupMemberID), curVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString(NameOf(GroupMemberID), "Group Member ID")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Present means checked. Checking adds nothing; unchecking clears GroupMemberID through its
    ''' setter.
    ''' </summary>
    Public Property GroupMemberID_IsChecked As Boolean
        Get
            Return (GroupMemberID IsNot Nothing)
        End Get
        Set(value As Boolean)
            Dim prevValue As Boolean
            Dim emptyValue As Guid?
            prevValue = (GroupMemberID IsNot Nothing)
            If value Then
            Else
                emptyValue = Nothing
                GroupMemberID = emptyValue
            End If
            RaisePropertyChanged(NameOf(GroupMemberID_IsChecked))
            RaisePropertyChanged(NameOf(GroupMemberID_Visible))
            PropertyModified(Of Boolean)(NameOf(GroupMemberID_IsChecked), prevValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in view mode when GroupMemberID is Nothing and user code leaves visibility
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.view
                            Return GroupMemberID IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(GroupMemberID))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("GroupMemberID_ToolTip", "Enter Group Member ID")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the text. Otherwise a present date becomes a two-digit day,
    ''' abbreviated month name and two-digit year, and a missing date gives an empty string.
    ''' </summary>
    Public ReadOnly Property NotificationSent_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue(NameOf(NotificationSent), formattedValue) Then
                If NotificationSent IsNot Nothing Then
                    ' CurrentUICulture, not CurrentCulture, decides the month abbreviation.
                    formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", NotificationSent)
                Else
                End If
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Date? following the nullable-key pattern. A set also raises NotificationSent_Formatted,
    ''' because that text is built from this value.
    ''' </summary>
    <vsEditor("tblReportPupil", "NotificationSent")>
    Public Property NotificationSent As Date?
        Get
            ' CDate parses this literal using the current culture's date rules.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.NotificationSent IsNot Nothing Then Return ItemModel.NotificationSent
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Date?)(NameOf(NotificationSent))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim curVal As Date? = ItemModel.NotificationSent
                If ChangePropertyValue(ItemModel.NotificationSent, value, NameOf(NotificationSent)) Then
                    RaisePropertyChanged(NameOf(NotificationSent))
                    RaisePropertyChanged(NameOf(NotificationSent_Formatted))
                    RaisePropertyChanged(NameOf(NotificationSent_Visible))
                    'raise events on any depedant properties
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)(NameOf(NotificationSent), curVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NotificationSent_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(NotificationSent), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString(NameOf(NotificationSent), "Notification Sent")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the key fields, checking supplies a value: today's date.
    ''' </summary>
    Public Property NotificationSent_IsChecked As Boolean
        Get
            Return (NotificationSent IsNot Nothing)
        End Get
        Set(value As Boolean)
            Dim prevValue As Boolean
            prevValue = (NotificationSent IsNot Nothing)
            If value Then
                ' .Date cuts off the time, so a check made at 14:30 stores that day at 00:00.
                NotificationSent = Date.Now.Date
            Else
                ' Unchecking stores Nothing through the setter, which also refreshes the formatted
                ' text.
                NotificationSent = Nothing
            End If
            RaisePropertyChanged(NameOf(NotificationSent_IsChecked))
            RaisePropertyChanged(NameOf(NotificationSent_Visible))
            PropertyModified(Of Boolean)(NameOf(NotificationSent_IsChecked), prevValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In view mode with no user override, the field is shown only once a date is stored.
    ''' </summary>
    Public ReadOnly Property NotificationSent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(NotificationSent))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.view
                            Return NotificationSent IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NotificationSent_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(NotificationSent))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("NotificationSent_ToolTip", "Enter Notification Sent")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Nullable key whose lookup is a contact, so its notification is named
    ''' ReportAuthorisedBy_ContactLK.
    ''' </summary>
    <vsEditor("tblReportPupil", "ReportAuthorisedBy")>
    Public Property ReportAuthorisedBy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.ReportAuthorisedBy IsNot Nothing Then Return ItemModel.ReportAuthorisedBy
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Guid?)(NameOf(ReportAuthorisedBy))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim curVal As Guid? = ItemModel.ReportAuthorisedBy
                ' The lookup notification here targets the contact lookup rather than a lookup
                ' named after the property.
                If ChangePropertyValue(ItemModel.ReportAuthorisedBy, value, NameOf(ReportAuthorisedBy)) Then
                    RaisePropertyChanged(NameOf(ReportAuthorisedBy))
                    RaisePropertyChanged(NameOf(ReportAuthorisedBy_Visible))
                    RaisePropertyChanged("ReportAuthorisedBy_ContactLK")
                    'raise events on any depedant properties
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)(NameOf(ReportAuthorisedBy), curVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportAuthorisedBy_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ReportAuthorisedBy), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportAuthorisedBy), "Report Authorised By")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checking leaves the value unchanged; unchecking clears it through the ReportAuthorisedBy
    ''' setter.
    ''' </summary>
    Public Property ReportAuthorisedBy_IsChecked As Boolean
        Get
            Return (ReportAuthorisedBy IsNot Nothing)
        End Get
        Set(value As Boolean)
            Dim prevValue As Boolean
            Dim emptyValue As Guid?
            prevValue = (ReportAuthorisedBy IsNot Nothing)
            If value Then
            Else
                emptyValue = Nothing
                ReportAuthorisedBy = emptyValue
            End If
            RaisePropertyChanged(NameOf(ReportAuthorisedBy_IsChecked))
            RaisePropertyChanged(NameOf(ReportAuthorisedBy_Visible))
            PropertyModified(Of Boolean)(NameOf(ReportAuthorisedBy_IsChecked), prevValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in view mode when no authoriser is set and user code does not decide.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportAuthorisedBy))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.view
                            Return ReportAuthorisedBy IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportAuthorisedBy_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(ReportAuthorisedBy))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("ReportAuthorisedBy_ToolTip", "Enter Report Authorised By")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute caps this text at 4000 characters. The getter returns ItemModel's value
    ''' directly, so a Nothing from the model comes through as is.
    ''' </summary>
    <vsEditor("tblReportPupil", "ReportManagerAnnotation", MaxLength:=4000)>
    Public Property ReportManagerAnnotation As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReportManagerAnnotation Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportManagerAnnotation
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of String)(NameOf(ReportManagerAnnotation))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely: nothing is stored, flagged or logged.
            ' Clearing the text therefore takes an empty string.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim curVal As String = ItemModel.ReportManagerAnnotation
                    If ChangePropertyValue(ItemModel.ReportManagerAnnotation, value, NameOf(ReportManagerAnnotation)) Then
                        RaisePropertyChanged(NameOf(ReportManagerAnnotation))
                        'raise events on any depedant properties
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)(NameOf(ReportManagerAnnotation), curVal, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ReportManagerAnnotation_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ReportManagerAnnotation), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportManagerAnnotation), "Report Manager Annotation")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' In view mode, VB's &lt;&gt; treats Nothing as an empty string, so both Nothing and an empty
    ''' annotation hide the field.
    ''' </summary>
    Public ReadOnly Property ReportManagerAnnotation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportManagerAnnotation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.view
                            Return ReportManagerAnnotation <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportManagerAnnotation_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(ReportManagerAnnotation))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("ReportManagerAnnotation_ToolTip", "Enter Report Manager Annotation")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' String field with the same 4000-character cap and Nothing guard as ReportManagerAnnotation.
    ''' </summary>
    <vsEditor("tblReportPupil", "ReportManagerComment", MaxLength:=4000)>
    Public Property ReportManagerComment As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReportManagerComment Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportManagerComment
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of String)(NameOf(ReportManagerComment))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value skips the whole update, including the modified flags.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim curVal As String = ItemModel.ReportManagerComment
                    If ChangePropertyValue(ItemModel.ReportManagerComment, value, NameOf(ReportManagerComment)) Then
                        RaisePropertyChanged(NameOf(ReportManagerComment))
                        'raise events on any depedant properties
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)(NameOf(ReportManagerComment), curVal, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ReportManagerComment_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ReportManagerComment), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportManagerComment), "Report Manager Comment")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Shown in view mode only when the comment is neither Nothing nor empty.
    ''' </summary>
    Public ReadOnly Property ReportManagerComment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportManagerComment))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.view
                            Return ReportManagerComment <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportManagerComment_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(ReportManagerComment))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("ReportManagerComment_ToolTip", "Enter Report Manager Comment")
            End If
            Return tt
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, so it has no IsChecked companion. When neither the model nor the lookup
    ''' exists, Return Nothing yields Guid's default value. The setter raises no _Visible change,
    ''' since ReportPeriod_Visible does not read the value.
    ''' </summary>
    <vsEditor("tblReportPupil", "ReportPeriod")>
    Public Property ReportPeriod As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportPeriod
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Guid)(NameOf(ReportPeriod))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim curVal As Guid = ItemModel.ReportPeriod
                ' Refreshes the ReportPeriod_ReportPeriodLK lookup alongside the key.
                If ChangePropertyValue(ItemModel.ReportPeriod, value, NameOf(ReportPeriod)) Then
                    RaisePropertyChanged(NameOf(ReportPeriod))
                    RaisePropertyChanged("ReportPeriod_ReportPeriodLK")
                    'raise events on any depedant properties
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)(NameOf(ReportPeriod), curVal, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReportPeriod_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ReportPeriod), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString(NameOf(ReportPeriod), "Report Period")
            End If
            Return labelDsc
        End Get
    End Property


    ''' <summary>
    ''' ViewMode is selected on, but every mode reaches Case Else, so with Notspecified the field is
    ''' always shown, even in view mode.
    ''' </summary>
    Public ReadOnly Property ReportPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportPeriod))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportPeriod_ToolTip As String
        Get
            Dim tt As String = UserDefinedToolTip(NameOf(ReportPeriod))
            If tt = "" Then
                tt = XperiosLanguage.GetLanguageString("ReportPeriod_ToolTip", "Enter Report Period")
            End If
            Return tt
        End Get
    End Property


    ''' <summary>
    ''' Has only the core getter and setter: no label, tooltip, visibility or check companions, and
    ''' no dependent notifications.
    ''' </summary>
    <vsEditor("tblReportPupil", "ReportPupil")>
    Public Property ReportPupil As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportPupil
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Guid)(NameOf(ReportPupil))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim curVal As Guid = ItemModel.ReportPupil
                If ChangePropertyValue(ItemModel.ReportPupil, value, NameOf(ReportPupil)) Then
                    RaisePropertyChanged(NameOf(ReportPupil))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)(NameOf(ReportPupil), curVal, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as Integer? and mapped to ReportPupilModel.SourceTypeEnum by SelectedSourceType. The
    ''' lookup branch reads GetValue(Of Integer), so that path never returns Nothing.
    ''' </summary>
    <vsEditor("tblReportPupil", "SourceType")>
    Public Property SourceType As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.SourceType
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Integer)(NameOf(SourceType))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer?)
            If ItemModel IsNot Nothing Then
                Dim curVal As Integer? = ItemModel.SourceType
                ' GetValueOrDefault turns an assigned Nothing into 0 before it reaches the model,
                ' while curVal and PropertyModified keep the Integer? type.
                If ChangePropertyValue(ItemModel.SourceType, value.GetValueOrDefault(), NameOf(SourceType)) Then
                    RaisePropertyChanged(NameOf(SourceType))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Integer?)(NameOf(SourceType), curVal, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable key with only the core getter and setter; with no ItemModel or lookup it
    ''' returns Guid's default value.
    ''' </summary>
    <vsEditor("tblReportPupil", "SourceID")>
    Public Property SourceID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.SourceID
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Guid)(NameOf(SourceID))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim curVal As Guid = ItemModel.SourceID
                If ChangePropertyValue(ItemModel.SourceID, value, NameOf(SourceID)) Then
                    RaisePropertyChanged(NameOf(SourceID))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)(NameOf(SourceID), curVal, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the manager comment and annotation, this setter has no Nothing guard, so Nothing is
    ''' passed to ChangePropertyValue and tracked like any other value.
    ''' </summary>
    <vsEditor("tblReportPupil", "ReportTeacherComment")>
    Public Property ReportTeacherComment As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReportTeacherComment Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportTeacherComment
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of String)(NameOf(ReportTeacherComment))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If ItemModel IsNot Nothing Then
                Dim curVal As String = ItemModel.ReportTeacherComment
                If ChangePropertyValue(ItemModel.ReportTeacherComment, value, NameOf(ReportTeacherComment)) Then
                    RaisePropertyChanged(NameOf(ReportTeacherComment))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)(NameOf(ReportTeacherComment), curVal, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free-text status with no value list here; like ReportTeacherComment, an assigned Nothing
    ''' goes through full change tracking.
    ''' </summary>
    <vsEditor("tblReportPupil", "ReportStatus")>
    Public Property ReportStatus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReportStatus Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportStatus
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of String)(NameOf(ReportStatus))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If ItemModel IsNot Nothing Then
                Dim curVal As String = ItemModel.ReportStatus
                If ChangePropertyValue(ItemModel.ReportStatus, value, NameOf(ReportStatus)) Then
                    RaisePropertyChanged(NameOf(ReportStatus))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)(NameOf(ReportStatus), curVal, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable key. A change refreshes ReportTeacherID_TeacherLK, matching the
    ''' m_ReportTeacherID_TeacherLK field.
    ''' </summary>
    <vsEditor("tblReportPupil", "ReportTeacherID")>
    Public Property ReportTeacherID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReportTeacherID
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Guid)(NameOf(ReportTeacherID))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim curVal As Guid = ItemModel.ReportTeacherID
                If ChangePropertyValue(ItemModel.ReportTeacherID, value, NameOf(ReportTeacherID)) Then
                    RaisePropertyChanged(NameOf(ReportTeacherID))
                    RaisePropertyChanged("ReportTeacherID_TeacherLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)(NameOf(ReportTeacherID), curVal, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns ItemModel's value directly, Nothing included. There are no check or visibility
    ''' companions, so only the value and TuitionApplicant_TuitionApplicantLK are notified.
    ''' </summary>
    <vsEditor("tblReportPupil", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.TuitionApplicant
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Guid?)(NameOf(TuitionApplicant))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim curVal As Guid? = ItemModel.TuitionApplicant
                If ChangePropertyValue(ItemModel.TuitionApplicant, value, NameOf(TuitionApplicant)) Then
                    RaisePropertyChanged(NameOf(TuitionApplicant))
                    RaisePropertyChanged("TuitionApplicant_TuitionApplicantLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)(NameOf(TuitionApplicant), curVal, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same shape as TuitionApplicant: a nullable key read straight from ItemModel, whose change
    ''' refreshes StudyMember_StudyMemberLK.
    ''' </summary>
    <vsEditor("tblReportPupil", "StudyMember")>
    Public Property StudyMember As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.StudyMember
            ElseIf LKReportPupilViewModel IsNot Nothing Then
                Return LKReportPupilViewModel.GetValue(Of Guid?)(NameOf(StudyMember))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim curVal As Guid? = ItemModel.StudyMember
                If ChangePropertyValue(ItemModel.StudyMember, value, NameOf(StudyMember)) Then
                    RaisePropertyChanged(NameOf(StudyMember))
                    RaisePropertyChanged("StudyMember_StudyMemberLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)(NameOf(StudyMember), curVal, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fallback source for every getter above when ItemModel is Nothing; each getter passes its own
    ''' property name, through NameOf, as the key to GetValue.
    ''' </summary>
    Public ReadOnly Property LKReportPupilViewModel As LKReportPupilViewModel
        Get
            ' A narrowing conversion from the base lookup type: LKViewModel is an LKReportPupilViewModel or Nothing.
            Return LKViewModel
        End Get
    End Property

#End Region

#Region "general sub functions - contacts, lists etc"

#End Region

End Class

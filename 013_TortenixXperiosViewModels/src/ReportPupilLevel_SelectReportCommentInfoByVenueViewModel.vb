' Wraps one report-comment row, read per venue, as a bindable list item: each field on the row
' model is exposed as a property with matching _Label, _Visible and _ToolTip companions, and
' optional fields also get an _IsChecked switch. Getters read through ItemModel, and in design
' mode they return fixed placeholders instead. Every setter first writes the model through
' ChangePropertyValue, raises change notifications only when that call reports a change, and then
' marks the model, this item and, if attached, the parent collection as modified before calling
' PropertyModified with the old value. Labels, tooltips and visibility each ask a user-level hook
' first and fall back to built-in rules, so these overrides must be in place before the values are
' read.
Imports Tortenix.Core

''' <summary>
''' A list item that lives inside a
''' ReportPupilLevel_SelectReportCommentInfoByVenueViewModelCollection. The base class holds the
''' parent link, the row model and the Attached and Modified flags that every setter below updates.
''' </summary>
Public Class ReportPupilLevel_SelectReportCommentInfoByVenueViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base class's parent link. Setters reach through it to flag the collection
    ''' as modified, and the two pass-through properties reach through it to find their parents.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ReportPupilLevel_SelectReportCommentInfoByVenueViewModelCollection
        Get
            ' CType returns Nothing when no parent is set, but throws if the base holds a
            ' collection of any other type.
            Return CType(MyBase.ParentListCollection, ReportPupilLevel_SelectReportCommentInfoByVenueViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the row model that every field property reads and writes. The getter casts
    ''' the base value, so a model of another type stored through ItemModelBase makes this getter
    ''' throw.
    ''' </summary>
    Public Property ItemModel As Models.ReportPupilLevel_SelectReportCommentInfoByVenueModel
        Get
            Return CType(MyBase.ItemModelBase, Models.ReportPupilLevel_SelectReportCommentInfoByVenueModel)
        End Get
        Set(value As Models.ReportPupilLevel_SelectReportCommentInfoByVenueModel)
            ' Only the base reference is replaced here; no property-changed notifications are
            ' raised, so bound fields do not refresh on their own when the model is swapped.
            MyBase.ItemModelBase = value
        End Set
    End Property


    '------------------------------------------------------------------------------------------------------
    ' PASS THROUGH OF SOME COMMONLY-USED PARENT PROPERTIES OTHERWISE PARENTING GETS PAINFUL
    '------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Design-mode items and items built without a parent have no collection, so both
            ' pass-throughs return Nothing rather than throwing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same guard as ParentUpdateableViewModel; callers must be prepared for Nothing whenever
    ''' ParentCollection is unset.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#Region "Constructors"

    ''' <summary>
    ''' Builds an item for ParentCollection. When Attach is True and the code is not running in
    ''' design mode, the item adds itself to the collection's VmList, so callers must not add it a
    ''' second time.
    ''' </summary>
    Public Sub New(ParentCollection As ReportPupilLevel_SelectReportCommentInfoByVenueViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode there is no live collection to join, so the parent link, the Attached
        ' flag and the list registration are all skipped and ParentCollection stays Nothing.
        If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then
            ' The parent link must be stored before the next lines, because ParentCollection reads
            ' it back from the base when the item registers itself.
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' When Attach is True, a Nothing ParentCollection makes this line throw, so attached
            ' items need a real collection.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' The type description is set before InitialiseViewModel and DefineMenuToolBar are called,
        ' so both run after it is in place.
        MyBase.ItemTypeDsc = "ReportPupilLevel_SelectReportCommentInfoByVenues"
        ' These two calls run in both normal and design mode, after the parent and attachment
        ' state are settled.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region "Design Mode Constructors"

    '------------------------------------------------------------------------------------------------------
    ' CONSTRUCTOR USED FOR DESIGN-MODE TESTING
    '------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly Property ReportPupilLevel_SelectReportCommentInfoByVenueViewModel_DesignMode As ReportPupilLevel_SelectReportCommentInfoByVenueViewModel
        Get
            ' Each read of this shared property builds a new item with a new empty collection. The
            ' constructor skips attachment in design mode, so the True flag has no effect here.
            ReportPupilLevel_SelectReportCommentInfoByVenueViewModel_DesignMode = New ReportPupilLevel_SelectReportCommentInfoByVenueViewModel(New ReportPupilLevel_SelectReportCommentInfoByVenueViewModelCollection, True)
            Dim NewModel As New Models.ReportPupilLevel_SelectReportCommentInfoByVenueModel
            ' A blank row model is set so that ItemModel is not Nothing. Design-mode getters still
            ' return their placeholder values rather than reading this model.
            ReportPupilLevel_SelectReportCommentInfoByVenueViewModel_DesignMode.ItemModelBase = NewModel
        End Get
    End Property

#End Region


#Region "Properties"

    ''' <summary>
    ''' The editor attribute names a source table and column and caps the length at 100; the setter
    ''' below does not check length itself.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)> _
    Public Property ActivityPlanDsc() As String
        Get
            ' Design mode returns a fixed placeholder. Otherwise the getter gives Nothing when no
            ' model is loaded, or else the model's stored text.
            ActivityPlanDsc = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(ActivityPlanDsc Value)", If(ItemModel Is Nothing, Nothing, ItemModel.ActivityPlanDsc))
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so string fields can only be cleared to "", not to
            ' Nothing, through this view model. Writes are also dropped silently while no model is
            ' loaded.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is captured before the write so it can be passed to
                ' PropertyModified.
                Dim CurrentValue As String = ItemModel.ActivityPlanDsc
                ' ChangePropertyValue decides whether the value really changed; only then is
                ' ActivityPlanDsc announced. This setter does not announce
                ' ActivityPlanDsc_Visible.
                If ChangePropertyValue(ItemModel.ActivityPlanDsc, value, NameOf(ItemModel.ActivityPlanDsc)) = True Then RaisePropertyChanged(NameOf(ActivityPlanDsc))
                ' The model, this item and the collection are marked modified even when
                ' ChangePropertyValue reports no change. Assigning the same text again still
                ' dirties the row.
                ItemModel.MarkAsModified()
                ' Detached items never flag the collection, so editing one of them leaves
                ' ParentCollection.Modified unchanged.
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified receives the property name and the value from before the write,
                ' after all dirty flags are already set.
                PropertyModified(NameOf(ActivityPlanDsc), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unless UserGetLabelDsc returns True, the label comes from the language lookup keyed by the
    ''' property name, with "Activity Plan" as the fallback text. When it returns True, the label is
    ''' whatever sAns holds after the call.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(ActivityPlanDsc), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(ActivityPlanDsc), "Activity Plan")
            End If
            ActivityPlanDsc_Label = sAns
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two stages: a user-code override first, then the view mode.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' Down forces the field hidden and Up forces it shown. Any other result falls through
            ' to the view-mode rules below.
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlanDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            ' Edit mode and any unlisted mode always show the field. Only read-only mode hides
            ' empty values.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' In VB a Nothing string compares equal to "", so in read-only mode the field is
                ' hidden when it is either Nothing or empty.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If ActivityPlanDsc = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. If it is "" or Nothing, which compare equal in VB, the generic
    ''' text "Enter ActivityPlanDsc" is used.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(ActivityPlanDsc))
            If sAns = "" Then sAns = "Enter ActivityPlanDsc"
            ActivityPlanDsc_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' The editor attribute names no source table for this column, unlike the tblReportPupil fields
    ''' further down.
    ''' </summary>
    <VSEditor("", "AttendedSessionsCount")> _
    Public Property AttendedSessionsCount() As Integer?
        Get
            ' Design mode shows 1. Otherwise the getter returns the model's count, or Nothing when
            ' there is no model or no count.
            AttendedSessionsCount = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, 1, If(ItemModel Is Nothing, Nothing, If(ItemModel.AttendedSessionsCount.HasValue, ItemModel.AttendedSessionsCount, Nothing)))
        End Get
        Set(value As Integer?)
            ' There is no check on value here because Nothing is a valid nullable count, so this
            ' setter can clear the field.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Integer? = ItemModel.AttendedSessionsCount
                ' The count and its _Visible flag are announced together, because read-only
                ' visibility depends on the value.
                If ChangePropertyValue(ItemModel.AttendedSessionsCount, value, NameOf(ItemModel.AttendedSessionsCount)) = True Then RaisePropertyChanged(NameOf(AttendedSessionsCount)) : RaisePropertyChanged(NameOf(AttendedSessionsCount_Visible))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified gets the nullable old value, which may be Nothing.
                PropertyModified(NameOf(AttendedSessionsCount), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same label lookup as ActivityPlanDsc_Label, with "Attended Sessions Count" as the fallback.
    ''' </summary>
    Public ReadOnly Property AttendedSessionsCount_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(AttendedSessionsCount), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(AttendedSessionsCount), "Attended Sessions Count")
            End If
            AttendedSessionsCount_Label = sAns
        End Get
    End Property
    ''' <summary>
    ''' Checked simply means a count is present.
    ''' </summary>
    Public Property AttendedSessionsCount_IsChecked As Boolean
        Get
            ' A count of 0 still counts as checked; only Nothing unchecks it.
            Return AttendedSessionsCount.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = AttendedSessionsCount.HasValue
            ' Unchecking clears the count through the AttendedSessionsCount setter, so the model
            ' is marked modified too. Checking leaves the value unchanged, so a null count stays
            ' Nothing and the getter keeps returning False.
            If value = False Then AttendedSessionsCount = Nothing
            RaisePropertyChanged(NameOf(AttendedSessionsCount_IsChecked))
            RaisePropertyChanged(NameOf(AttendedSessionsCount_Visible))
            ' The old checked state is reported even when the value did not change, for example
            ' when True is set on an unset count.
            PropertyModified(NameOf(AttendedSessionsCount_IsChecked), CurrentValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Same two-stage rule as the other _Visible properties, with a numeric emptiness test.
    ''' </summary>
    Public ReadOnly Property AttendedSessionsCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AttendedSessionsCount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Comparing a Nothing Integer? with 0 yields Nothing, which If treats as False, so
                ' a missing count stays visible in read-only mode. Only a stored 0 hides it; a
                ' stored 3 shows.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If AttendedSessionsCount = 0 Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Enter AttendedSessionsCount" when no user tooltip is defined.
    ''' </summary>
    Public ReadOnly Property AttendedSessionsCount_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(AttendedSessionsCount))
            If sAns = "" Then sAns = "Enter AttendedSessionsCount"
            AttendedSessionsCount_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' A code field capped at 10 characters by its editor attribute; the setter does not enforce
    ''' the cap.
    ''' </summary>
    <VSEditor("", "EndAssessmentCode", MaxLength:=10)> _
    Public Property EndAssessmentCode() As String
        Get
            EndAssessmentCode = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(EndAssessmentCode Value)", If(ItemModel Is Nothing, Nothing, ItemModel.EndAssessmentCode))
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.EndAssessmentCode
                ' Unlike the text fields above, this setter also announces
                ' EndAssessmentCode_Visible, because read-only visibility depends on whether the
                ' code is empty.
                If ChangePropertyValue(ItemModel.EndAssessmentCode, value, NameOf(ItemModel.EndAssessmentCode)) = True Then RaisePropertyChanged(NameOf(EndAssessmentCode)) : RaisePropertyChanged(NameOf(EndAssessmentCode_Visible))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(EndAssessmentCode), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "End Assessment Code" as the fallback text.
    ''' </summary>
    Public ReadOnly Property EndAssessmentCode_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(EndAssessmentCode), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(EndAssessmentCode), "End Assessment Code")
            End If
            EndAssessmentCode_Label = sAns
        End Get
    End Property
    ''' <summary>
    ''' In read-only mode the field is hidden when the code is Nothing or "".
    ''' </summary>
    Public ReadOnly Property EndAssessmentCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EndAssessmentCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If EndAssessmentCode = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter EndAssessmentCode" unless a user tooltip exists.
    ''' </summary>
    Public ReadOnly Property EndAssessmentCode_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(EndAssessmentCode))
            If sAns = "" Then sAns = "Enter EndAssessmentCode"
            EndAssessmentCode_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Display text for the end date. A user formatter wins; otherwise the date is shown as a
    ''' two-digit day, abbreviated month name and two-digit year.
    ''' </summary>
    Public ReadOnly Property EndAssessmentCodeDate_Formatted As String
        Get
            Dim sAns As String = ""
            ' When UserGetFormattedValue returns True, the result is whatever sAns holds after the
            ' call, and no built-in format is applied.
            If UserGetFormattedValue(NameOf(EndAssessmentCodeDate), sAns) = False Then
                ' The abbreviated month name comes from CurrentUICulture, so its spelling follows
                ' the user's UI language. A missing date leaves the text empty.
                If EndAssessmentCodeDate.HasValue = True Then sAns = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", EndAssessmentCodeDate)
            End If
            EndAssessmentCodeDate_Formatted = sAns
        End Get
    End Property
    <VSEditor("", "EndAssessmentCodeDate")> _
    Public Property EndAssessmentCodeDate() As Date?
        Get
            ' CDate parses the design-mode placeholder text using the current culture. At run time
            ' the getter returns Nothing when no model is loaded or no date is stored.
            EndAssessmentCodeDate = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, CDate("01-Jan-2000"), If(ItemModel Is Nothing, Nothing, If(ItemModel.EndAssessmentCodeDate.HasValue, ItemModel.EndAssessmentCodeDate, Nothing)))
        End Get
        Set(value As Date?)
            ' Nothing is accepted here, so the date can be cleared directly as well as through
            ' EndAssessmentCodeDate_IsChecked.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Date? = ItemModel.EndAssessmentCodeDate
                ' Three notifications go out, because the formatted text and the visibility both
                ' depend on this date.
                If ChangePropertyValue(ItemModel.EndAssessmentCodeDate, value, NameOf(ItemModel.EndAssessmentCodeDate)) = True Then RaisePropertyChanged(NameOf(EndAssessmentCodeDate)) : RaisePropertyChanged(NameOf(EndAssessmentCodeDate_Formatted)) : RaisePropertyChanged(NameOf(EndAssessmentCodeDate_Visible))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(EndAssessmentCodeDate), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "End Assessment Code Date" as the fallback.
    ''' </summary>
    Public ReadOnly Property EndAssessmentCodeDate_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(EndAssessmentCodeDate), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(EndAssessmentCodeDate), "End Assessment Code Date")
            End If
            EndAssessmentCodeDate_Label = sAns
        End Get
    End Property
    ''' <summary>
    ''' Drives a checkbox beside the date; it is checked whenever a date is stored.
    ''' </summary>
    Public Property EndAssessmentCodeDate_IsChecked As Boolean
        Get
            Return EndAssessmentCodeDate.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = EndAssessmentCodeDate.HasValue
            ' Checking always writes today's date with the time cut to midnight, replacing any
            ' date already set. Unchecking clears it. Both paths go through the setter, so the
            ' model is marked modified.
            If value = False Then EndAssessmentCodeDate = Nothing Else EndAssessmentCodeDate = Date.Now.Date
            RaisePropertyChanged(NameOf(EndAssessmentCodeDate_IsChecked))
            RaisePropertyChanged(NameOf(EndAssessmentCodeDate_Visible))
            ' The old checked state is logged after the date setter has already logged its own
            ' change.
            PropertyModified(NameOf(EndAssessmentCodeDate_IsChecked), CurrentValue, True)
        End Set
    End Property
    Public ReadOnly Property EndAssessmentCodeDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EndAssessmentCodeDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Read-only mode hides the date when none is stored.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If EndAssessmentCodeDate.HasValue = False Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter EndAssessmentCodeDate".
    ''' </summary>
    Public ReadOnly Property EndAssessmentCodeDate_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(EndAssessmentCodeDate))
            If sAns = "" Then sAns = "Enter EndAssessmentCodeDate"
            EndAssessmentCodeDate_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Text field capped at 30 characters by its attribute, with no source table named.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)> _
    Public Property FirstName() As String
        Get
            ' Placeholder in design mode; otherwise Nothing without a model, or the stored name.
            FirstName = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(FirstName Value)", If(ItemModel Is Nothing, Nothing, ItemModel.FirstName))
        End Get
        Set(value As String)
            ' Nothing is ignored and "" is accepted, so the name can be blanked but not nulled
            ' here.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.FirstName
                ' Only FirstName is announced. FirstName_Visible is not re-raised, so a bound
                ' read-only view keeps its old visibility until it is refreshed another way.
                If ChangePropertyValue(ItemModel.FirstName, value, NameOf(ItemModel.FirstName)) = True Then RaisePropertyChanged(NameOf(FirstName))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(FirstName), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "First Name" as the fallback.
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(FirstName), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
            End If
            FirstName_Label = sAns
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Hidden in read-only mode when the name is Nothing or "".
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If FirstName = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter FirstName".
    ''' </summary>
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(FirstName))
            If sAns = "" Then sAns = "Enter FirstName"
            FirstName_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as FirstName: 30 characters, and assigning Nothing is ignored.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)> _
    Public Property LastName() As String
        Get
            LastName = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(LastName Value)", If(ItemModel Is Nothing, Nothing, ItemModel.LastName))
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.LastName
                ' Only LastName is announced, not LastName_Visible.
                If ChangePropertyValue(ItemModel.LastName, value, NameOf(ItemModel.LastName)) = True Then RaisePropertyChanged(NameOf(LastName))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(LastName), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Last Name" as the fallback.
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(LastName), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
            End If
            LastName_Label = sAns
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Read-only mode hides a Nothing or empty last name.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If LastName = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter LastName".
    ''' </summary>
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(LastName))
            If sAns = "" Then sAns = "Enter LastName"
            LastName_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Nullable identifier read from tblReportPupil according to its editor attribute.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportAuthorisedBy")> _
    Public Property ReportAuthorisedBy() As Guid?
        Get
            ReportAuthorisedBy = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel Is Nothing, Nothing, If(ItemModel.ReportAuthorisedBy.HasValue, ItemModel.ReportAuthorisedBy, Nothing)))
        End Get
        Set(value As Guid?)
            ' No value check, so Nothing clears the identifier.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid? = ItemModel.ReportAuthorisedBy
                ' The identifier and its _Visible flag are announced together.
                If ChangePropertyValue(ItemModel.ReportAuthorisedBy, value, NameOf(ItemModel.ReportAuthorisedBy)) = True Then RaisePropertyChanged(NameOf(ReportAuthorisedBy)) : RaisePropertyChanged(NameOf(ReportAuthorisedBy_Visible))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ReportAuthorisedBy), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Report Authorised By" as the fallback.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(ReportAuthorisedBy), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(ReportAuthorisedBy), "Report Authorised By")
            End If
            ReportAuthorisedBy_Label = sAns
        End Get
    End Property
    Public Property ReportAuthorisedBy_IsChecked As Boolean
        Get
            ' Checked exactly when an identifier is stored.
            Return ReportAuthorisedBy.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = ReportAuthorisedBy.HasValue
            If value = False Then ReportAuthorisedBy = Nothing Else ReportAuthorisedBy = Nothing
            RaisePropertyChanged(NameOf(ReportAuthorisedBy_IsChecked))
            RaisePropertyChanged(NameOf(ReportAuthorisedBy_Visible))
            PropertyModified(NameOf(ReportAuthorisedBy_IsChecked), CurrentValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Two-stage visibility; read-only mode tests HasValue because the type is a nullable Guid.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportAuthorisedBy))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Hidden in read-only mode when no identifier is stored.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If ReportAuthorisedBy.HasValue = False Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter ReportAuthorisedBy".
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(ReportAuthorisedBy))
            If sAns = "" Then sAns = "Enter ReportAuthorisedBy"
            ReportAuthorisedBy_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Long text field capped at 4000 characters by its attribute; the setter does not truncate
    ''' longer input.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportManagerComment", MaxLength:=4000)> _
    Public Property ReportManagerComment() As String
        Get
            ReportManagerComment = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(ReportManagerComment Value)", If(ItemModel Is Nothing, Nothing, ItemModel.ReportManagerComment))
        End Get
        Set(value As String)
            ' Nothing is ignored, so clearing the comment needs "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.ReportManagerComment
                ' Only ReportManagerComment is announced, not its _Visible flag.
                If ChangePropertyValue(ItemModel.ReportManagerComment, value, NameOf(ItemModel.ReportManagerComment)) = True Then RaisePropertyChanged(NameOf(ReportManagerComment))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ReportManagerComment), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Report Manager Comment" as the fallback.
    ''' </summary>
    Public ReadOnly Property ReportManagerComment_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(ReportManagerComment), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(ReportManagerComment), "Report Manager Comment")
            End If
            ReportManagerComment_Label = sAns
        End Get
    End Property

    Public ReadOnly Property ReportManagerComment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportManagerComment))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Read-only mode hides the comment when it is Nothing or "".
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If ReportManagerComment = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter ReportManagerComment".
    ''' </summary>
    Public ReadOnly Property ReportManagerComment_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(ReportManagerComment))
            If sAns = "" Then sAns = "Enter ReportManagerComment"
            ReportManagerComment_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable identifier, so it has no _IsChecked companion and no empty state to test.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportPupil")> _
    Public Property ReportPupil() As Guid
        Get
            ' Without a model, Nothing converts to the Guid type's default value instead of a
            ' null.
            ReportPupil = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ItemModel Is Nothing, Nothing, ItemModel.ReportPupil))
        End Get
        Set(value As Guid)
            ' Because Guid is a value type there is nothing to guard on value; only a missing
            ' model blocks the write.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Guid = ItemModel.ReportPupil
                If ChangePropertyValue(ItemModel.ReportPupil, value, NameOf(ItemModel.ReportPupil)) = True Then RaisePropertyChanged(NameOf(ReportPupil))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ReportPupil), CurrentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ReportPupil_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(ReportPupil), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(ReportPupil), "Report Pupil")
            End If
            ReportPupil_Label = sAns
        End Get
    End Property
    ''' <summary>
    ''' The user-code override is the only way to hide this field.
    ''' </summary>
    Public ReadOnly Property ReportPupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportPupil))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Every view-mode branch returns True, so without an override the identifier
                ' always shows.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter ReportPupil".
    ''' </summary>
    Public ReadOnly Property ReportPupil_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(ReportPupil))
            If sAns = "" Then sAns = "Enter ReportPupil"
            ReportPupil_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Single-character status field according to its MaxLength of 1; longer values are not
    ''' rejected here.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportStatus", MaxLength:=1)> _
    Public Property ReportStatus() As String
        Get
            ReportStatus = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(ReportStatus Value)", If(ItemModel Is Nothing, Nothing, ItemModel.ReportStatus))
        End Get
        Set(value As String)
            ' Nothing is ignored, so the status can be blanked only with "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.ReportStatus
                ' Only ReportStatus is announced.
                If ChangePropertyValue(ItemModel.ReportStatus, value, NameOf(ItemModel.ReportStatus)) = True Then RaisePropertyChanged(NameOf(ReportStatus))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ReportStatus), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Report Status" as the fallback.
    ''' </summary>
    Public ReadOnly Property ReportStatus_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(ReportStatus), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(ReportStatus), "Report Status")
            End If
            ReportStatus_Label = sAns
        End Get
    End Property
    Public ReadOnly Property ReportStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Read-only mode hides a Nothing or empty status.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If ReportStatus = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter ReportStatus".
    ''' </summary>
    Public ReadOnly Property ReportStatus_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(ReportStatus))
            If sAns = "" Then sAns = "Enter ReportStatus"
            ReportStatus_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Long text capped at 4000 characters by the attribute, following the same rules as
    ''' ReportManagerComment.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportTeacherComment", MaxLength:=4000)> _
    Public Property ReportTeacherComment() As String
        Get
            ReportTeacherComment = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(ReportTeacherComment Value)", If(ItemModel Is Nothing, Nothing, ItemModel.ReportTeacherComment))
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.ReportTeacherComment
                ' Only ReportTeacherComment is announced, not its _Visible flag.
                If ChangePropertyValue(ItemModel.ReportTeacherComment, value, NameOf(ItemModel.ReportTeacherComment)) = True Then RaisePropertyChanged(NameOf(ReportTeacherComment))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ReportTeacherComment), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Report Teacher Comment" as the fallback.
    ''' </summary>
    Public ReadOnly Property ReportTeacherComment_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(ReportTeacherComment), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(ReportTeacherComment), "Report Teacher Comment")
            End If
            ReportTeacherComment_Label = sAns
        End Get
    End Property

    Public ReadOnly Property ReportTeacherComment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReportTeacherComment))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Read-only mode hides the comment when it is Nothing or "".
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If ReportTeacherComment = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter ReportTeacherComment".
    ''' </summary>
    Public ReadOnly Property ReportTeacherComment_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(ReportTeacherComment))
            If sAns = "" Then sAns = "Enter ReportTeacherComment"
            ReportTeacherComment_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable integer from tblReportPupil, so there is no _IsChecked switch.
    ''' </summary>
    <VSEditor("tblReportPupil", "SourceType")> _
    Public Property SourceType() As Integer
        Get
            ' With no model, Nothing converts to 0 for an Integer, so a missing model and a stored
            ' 0 look the same to callers.
            SourceType = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, 1, If(ItemModel Is Nothing, Nothing, ItemModel.SourceType))
        End Get
        Set(value As Integer)
            ' Every integer is accepted; only a missing model blocks the write.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Integer = ItemModel.SourceType
                If ChangePropertyValue(ItemModel.SourceType, value, NameOf(ItemModel.SourceType)) = True Then RaisePropertyChanged(NameOf(SourceType))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(SourceType), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Source Type" as the fallback.
    ''' </summary>
    Public ReadOnly Property SourceType_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(SourceType), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(SourceType), "Source Type")
            End If
            SourceType_Label = sAns
        End Get
    End Property
    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SourceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Read-only mode hides the field when the value is 0, which also covers the
                ' no-model case above. For example, 2 shows and 0 hides.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If SourceType = 0 Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter SourceType".
    ''' </summary>
    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(SourceType))
            If sAns = "" Then sAns = "Enter SourceType"
            SourceType_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Code field capped at 10 characters, mirroring EndAssessmentCode.
    ''' </summary>
    <VSEditor("", "StartAssessmentCode", MaxLength:=10)> _
    Public Property StartAssessmentCode() As String
        Get
            StartAssessmentCode = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(StartAssessmentCode Value)", If(ItemModel Is Nothing, Nothing, ItemModel.StartAssessmentCode))
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.StartAssessmentCode
                ' Also announces StartAssessmentCode_Visible, because read-only visibility depends
                ' on emptiness.
                If ChangePropertyValue(ItemModel.StartAssessmentCode, value, NameOf(ItemModel.StartAssessmentCode)) = True Then RaisePropertyChanged(NameOf(StartAssessmentCode)) : RaisePropertyChanged(NameOf(StartAssessmentCode_Visible))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(StartAssessmentCode), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Start Assessment Code" as the fallback.
    ''' </summary>
    Public ReadOnly Property StartAssessmentCode_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(StartAssessmentCode), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(StartAssessmentCode), "Start Assessment Code")
            End If
            StartAssessmentCode_Label = sAns
        End Get
    End Property
    Public ReadOnly Property StartAssessmentCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StartAssessmentCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Hidden in read-only mode when the code is Nothing or "".
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If StartAssessmentCode = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter StartAssessmentCode".
    ''' </summary>
    Public ReadOnly Property StartAssessmentCode_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(StartAssessmentCode))
            If sAns = "" Then sAns = "Enter StartAssessmentCode"
            StartAssessmentCode_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Same formatting rules as EndAssessmentCodeDate_Formatted, applied to the start date.
    ''' </summary>
    Public ReadOnly Property StartAssessmentCodeDate_Formatted As String
        Get
            Dim sAns As String = ""
            If UserGetFormattedValue(NameOf(StartAssessmentCodeDate), sAns) = False Then
                ' The month abbreviation follows CurrentUICulture. An unset date gives "".
                If StartAssessmentCodeDate.HasValue = True Then sAns = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", StartAssessmentCodeDate)
            End If
            StartAssessmentCodeDate_Formatted = sAns
        End Get
    End Property
    <VSEditor("", "StartAssessmentCodeDate")> _
    Public Property StartAssessmentCodeDate() As Date?
        Get
            ' Design mode parses the placeholder with CDate under the current culture. Otherwise
            ' the getter returns Nothing when there is no model or no date.
            StartAssessmentCodeDate = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, CDate("01-Jan-2000"), If(ItemModel Is Nothing, Nothing, If(ItemModel.StartAssessmentCodeDate.HasValue, ItemModel.StartAssessmentCodeDate, Nothing)))
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Date? = ItemModel.StartAssessmentCodeDate
                ' The formatted text and visibility are re-raised with the date, since both are
                ' derived from it.
                If ChangePropertyValue(ItemModel.StartAssessmentCodeDate, value, NameOf(ItemModel.StartAssessmentCodeDate)) = True Then RaisePropertyChanged(NameOf(StartAssessmentCodeDate)) : RaisePropertyChanged(NameOf(StartAssessmentCodeDate_Formatted)) : RaisePropertyChanged(NameOf(StartAssessmentCodeDate_Visible))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(StartAssessmentCodeDate), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Start Assessment Code Date" as the fallback.
    ''' </summary>
    Public ReadOnly Property StartAssessmentCodeDate_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(StartAssessmentCodeDate), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(StartAssessmentCodeDate), "Start Assessment Code Date")
            End If
            StartAssessmentCodeDate_Label = sAns
        End Get
    End Property
    ''' <summary>
    ''' Checkbox state for the start date, true while a date is stored.
    ''' </summary>
    Public Property StartAssessmentCodeDate_IsChecked As Boolean
        Get
            Return StartAssessmentCodeDate.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = StartAssessmentCodeDate.HasValue
            ' Checking stamps today's date at midnight, replacing any stored date. Unchecking
            ' clears it. Both paths go through the setter, so the model is marked modified.
            If value = False Then StartAssessmentCodeDate = Nothing Else StartAssessmentCodeDate = Date.Now.Date
            RaisePropertyChanged(NameOf(StartAssessmentCodeDate_IsChecked))
            RaisePropertyChanged(NameOf(StartAssessmentCodeDate_Visible))
            PropertyModified(NameOf(StartAssessmentCodeDate_IsChecked), CurrentValue, True)
        End Set
    End Property
    Public ReadOnly Property StartAssessmentCodeDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StartAssessmentCodeDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Read-only mode hides the start date when it is unset.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If StartAssessmentCodeDate.HasValue = False Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter StartAssessmentCodeDate".
    ''' </summary>
    Public ReadOnly Property StartAssessmentCodeDate_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(StartAssessmentCodeDate))
            If sAns = "" Then sAns = "Enter StartAssessmentCodeDate"
            StartAssessmentCodeDate_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Text field capped at 30 characters, with the same guard as FirstName.
    ''' </summary>
    <VSEditor("", "TeacherFirstName", MaxLength:=30)> _
    Public Property TeacherFirstName() As String
        Get
            TeacherFirstName = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(TeacherFirstName Value)", If(ItemModel Is Nothing, Nothing, ItemModel.TeacherFirstName))
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.TeacherFirstName
                ' Only TeacherFirstName is announced.
                If ChangePropertyValue(ItemModel.TeacherFirstName, value, NameOf(ItemModel.TeacherFirstName)) = True Then RaisePropertyChanged(NameOf(TeacherFirstName))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(TeacherFirstName), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Teacher First Name" as the fallback.
    ''' </summary>
    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(TeacherFirstName), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(TeacherFirstName), "Teacher First Name")
            End If
            TeacherFirstName_Label = sAns
        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Hidden in read-only mode when the name is Nothing or "".
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If TeacherFirstName = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter TeacherFirstName".
    ''' </summary>
    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(TeacherFirstName))
            If sAns = "" Then sAns = "Enter TeacherFirstName"
            TeacherFirstName_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Text field capped at 30 characters; assigning Nothing is ignored.
    ''' </summary>
    <VSEditor("", "TeacherLastName", MaxLength:=30)> _
    Public Property TeacherLastName() As String
        Get
            TeacherLastName = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(TeacherLastName Value)", If(ItemModel Is Nothing, Nothing, ItemModel.TeacherLastName))
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.TeacherLastName
                ' Only TeacherLastName is announced.
                If ChangePropertyValue(ItemModel.TeacherLastName, value, NameOf(ItemModel.TeacherLastName)) = True Then RaisePropertyChanged(NameOf(TeacherLastName))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(TeacherLastName), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Teacher Last Name" as the fallback.
    ''' </summary>
    Public ReadOnly Property TeacherLastName_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(TeacherLastName), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(TeacherLastName), "Teacher Last Name")
            End If
            TeacherLastName_Label = sAns
        End Get
    End Property
    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Read-only mode hides a Nothing or empty name.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If TeacherLastName = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter TeacherLastName".
    ''' </summary>
    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(TeacherLastName))
            If sAns = "" Then sAns = "Enter TeacherLastName"
            TeacherLastName_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Nullable count following the same rules as AttendedSessionsCount.
    ''' </summary>
    <VSEditor("", "TotalSessionsCount")> _
    Public Property TotalSessionsCount() As Integer?
        Get
            TotalSessionsCount = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, 1, If(ItemModel Is Nothing, Nothing, If(ItemModel.TotalSessionsCount.HasValue, ItemModel.TotalSessionsCount, Nothing)))
        End Get
        Set(value As Integer?)
            ' Nothing is allowed, so this setter can clear the count.
            If ItemModel IsNot Nothing Then
                Dim CurrentValue As Integer? = ItemModel.TotalSessionsCount
                ' The count and its _Visible flag are announced together.
                If ChangePropertyValue(ItemModel.TotalSessionsCount, value, NameOf(ItemModel.TotalSessionsCount)) = True Then RaisePropertyChanged(NameOf(TotalSessionsCount)) : RaisePropertyChanged(NameOf(TotalSessionsCount_Visible))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(TotalSessionsCount), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Total Sessions Count" as the fallback.
    ''' </summary>
    Public ReadOnly Property TotalSessionsCount_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(TotalSessionsCount), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(TotalSessionsCount), "Total Sessions Count")
            End If
            TotalSessionsCount_Label = sAns
        End Get
    End Property
    Public Property TotalSessionsCount_IsChecked As Boolean
        Get
            ' A stored 0 counts as checked; only Nothing does not.
            Return TotalSessionsCount.HasValue
        End Get
        Set(value As Boolean)
            Dim CurrentValue As Boolean = TotalSessionsCount.HasValue
            ' Only unchecking changes the value; checking an unset count leaves it Nothing, so the
            ' box reads back as unchecked.
            If value = False Then TotalSessionsCount = Nothing
            RaisePropertyChanged(NameOf(TotalSessionsCount_IsChecked))
            RaisePropertyChanged(NameOf(TotalSessionsCount_Visible))
            PropertyModified(NameOf(TotalSessionsCount_IsChecked), CurrentValue, True)
        End Set
    End Property
    Public ReadOnly Property TotalSessionsCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TotalSessionsCount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' A Nothing count compared with 0 yields Nothing, which If treats as False, so a
                ' missing count stays visible. Only an actual 0 is hidden in read-only mode.
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If TotalSessionsCount = 0 Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default tooltip "Enter TotalSessionsCount".
    ''' </summary>
    Public ReadOnly Property TotalSessionsCount_ToolTip As String
        Get
            Dim sAns As String = UserDefinedToolTip(NameOf(TotalSessionsCount))
            If sAns = "" Then sAns = "Enter TotalSessionsCount"
            TotalSessionsCount_ToolTip = sAns
        End Get
    End Property
    ''' <summary>
    ''' Text field capped at 100 characters, sourced from tblContact according to its attribute.
    ''' </summary>
    <VSEditor("tblContact", "VenueName", MaxLength:=100)> _
    Public Property VenueName() As String
        Get
            VenueName = If(Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True, "(ContactName Value)", If(ItemModel Is Nothing, Nothing, ItemModel.VenueName))
        End Get
        Set(value As String)
            ' Nothing is ignored, so the name can be blanked only with "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim CurrentValue As String = ItemModel.VenueName
                ' Only VenueName is announced, not VenueName_Visible.
                If ChangePropertyValue(ItemModel.VenueName, value, NameOf(ItemModel.VenueName)) = True Then RaisePropertyChanged(NameOf(VenueName))
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(VenueName), CurrentValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with "Venue Name" as the fallback.
    ''' </summary>
    Public ReadOnly Property VenueName_Label As String
        Get
            Dim sAns As String = ""
            If UserGetLabelDsc(NameOf(VenueName), sAns) = False Then
                sAns = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(VenueName), "Venue Name")
            End If
            VenueName_Label = sAns
        End Get
    End Property
    Public ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Down : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Up : Return True
            End Select
            Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                ' Read-only mode hides the venue when its name is Nothing or "".
                Case TortenixCoreEnums.ViewModeEnum.ReadOnly_ : If VenueName = "" Then Return False Else Return True
                Case Else : Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property VenueName_ToolTip As String
        Get
            ' A user tooltip wins; otherwise the generic "Enter VenueName" is shown.
            Dim sAns As String = UserDefinedToolTip(NameOf(VenueName))
            If sAns = "" Then sAns = "Enter VenueName"
            VenueName_ToolTip = sAns
        End Get
    End Property
#End Region

End Class

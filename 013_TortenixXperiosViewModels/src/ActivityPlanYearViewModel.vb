' Wraps one ActivityPlanYearModel record for data binding, exposing each stored column as a typed
' property with companion _Label, _ToolTip, _Visible and sometimes _Formatted and _IsChecked
' properties. A getter reads the column from one of four sources, tried in order: fixed sample
' values in design mode, the attached ItemModel, the LKActivityPlanYearViewModel lookup row, or
' the type's default. A setter writes only into ItemModel through ChangePropertyValue and raises
' notifications for the property and for the companions that depend on it. It then marks the
' model, this view model and, when attached, the parent collection as modified, and reports the
' old value to PropertyModified. Labels, tooltips, formatting and visibility first ask the
' user-customisation hooks and fall back to built-in rules or XperiosLanguage strings only when no
' override exists.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.BootStrap
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK
Imports Xperios.Common.ContextMenuActions

Partial Public Class ActivityPlanYearViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Custom Properties, Commands and Methods"

    ''' <summary>
    ''' Lists of lookup view models for academic years and activity rates, paired with the single
    ''' selected entries held in the fields further down.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)

    ''' <summary>
    ''' Shadows the base member so callers get the strongly typed collection. The value comes from
    ''' ParentListCollection through an implicit narrowing conversion, so it fails at runtime if
    ''' that collection is some other type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ActivityPlanYearViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel

    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel

#End Region

#Region "Central Attendance Workbook"

#End Region

#Region "Calendar View"

#End Region

#Region "Weekly Activities"

    Private m_DiaryItemsLoaded As Boolean

    Private m_DiaryModelsLoaded As Boolean

#End Region

#Region "Term Summary"

    ''' <summary>
    ''' Term summary rows plus the one currently selected, alongside six integer counters that start
    ''' at zero until assigned.
    ''' </summary>
    Private m_DiaryTermSummaryViewModelList As List(Of DiaryTermSummaryViewModel)

    Private m_SelectedDiaryTermSummaryViewModel As DiaryTermSummaryViewModel

    Private m_ScheduledSessionCount As Integer
    Private m_DeliveredSessionCount As Integer
    Private m_UndeliveredSessionCount As Integer
    Private m_RemainingSessionCount As Integer
    Private m_ExpectedAttendance As Integer
    Private m_ActualAttendance As Integer

#End Region

#Region "Charts"

    Private m_DeliveryChart As ChartDataViewModel
    Private m_AttendanceChart As ChartDataViewModel

#End Region

#Region "Diarise"

#End Region

#Region "Set Term Dates"
    Private m_ApplyTheFollowingChanges As Boolean
    ''' <summary>
    ''' Nullable, so Nothing stands for no term chosen, as distinct from any Guid value.
    ''' </summary>
    Private m_DiariseFromAcademicYearTerm As Guid?
    Private m_WeekStartList As List(Of WeekStartViewModel)

    Private m_SelectedWeekStart As WeekStartViewModel

    Private m_EnforceSessions As Boolean

#End Region

#Region "Export To Excel"

#End Region

#Region "LK Objects"

    <VBC.CoreDevelopment("Reinstate")>
    Private m_LKTeacherViewModel As LKTeacherViewModel

#Region "-Activity Plan Year"

    <VBC.CoreDevelopment("Replace by ActivityPlanYear_Activity_Filtered_LK")>
    Private _orgDiarise As Boolean

#End Region

#End Region

#Region "Duplicate Allocation"

    ''' <summary>
    ''' Fields in the Duplicate Allocation region hold frequency, per-term session counts, nullable
    ''' term start dates, a Guid-to-string teacher map, and day, time and duration values. The ? on
    ''' each term-start field name makes those dates nullable.
    ''' </summary>
    Private _OrgFrequency As String

#Region "Session Properties"

    Private _OrgTerm1Sessions As Integer

    Private _OrgTerm2Sessions As Integer

    Private _OrgTerm3Sessions As Integer

    Private _OrgTerm4Sessions As Integer

    Private _OrgTerm5Sessions As Integer

    Private _OrgTerm6Sessions As Integer

#End Region

#Region "Term Start Properties"

    Private _OrgTerm1Start? As Date

    Private _OrgTerm2Start? As Date

    Private _OrgTerm3Start? As Date

    Private _OrgTerm4Start? As Date

    Private _OrgTerm5Start? As Date

    Private _OrgTerm6Start? As Date

#End Region

#Region "Activity Plan Year Schedule"

    Private _OrgTeachers As Dictionary(Of Guid, String)

    Private _OrgDayNo As Short

    Private _OrgScheduleTime As Date

    Private _OrgDuration As Integer

#End Region

#End Region

    ''' <summary>
    ''' Typed view over ItemModelBase. Reads and writes pass straight through, so assigning Nothing
    ''' detaches the record and every column setter below then does nothing.
    ''' </summary>
    Public Property ItemModel As ActivityPlanYearModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As ActivityPlanYearModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblActivityPlanYear", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' The source order matters: a live ItemModel always wins over the lookup row. The
            ' lookup row is only consulted for rows shown from a list that have no full model
            ' loaded.
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.AcademicYear
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                result = LKActivityPlanYearViewModel.GetValue(Of Guid)("AcademicYear")
            Else
                ' Assigning Nothing to a non-nullable Guid yields the structure's default value,
                ' so with no source the property still returns a Guid and never Nothing.
                result = Nothing
            End If
            Return result
        End Get
        Set(ByVal value As Guid)
            ' With no ItemModel the assignment is silently dropped, because the lookup row is
            ' read-only from here.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.AcademicYear
                ' Notifications are raised only when ChangePropertyValue returns True.
                ' MarkAsModified, Modified and PropertyModified run regardless, so writing the
                ' value already held still flags the record as modified.
                If ChangePropertyValue(Of Guid)(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    ' Also notifies the companion lookup-object property, so a bound picker
                    ' showing the selected academic year refreshes with the new key.
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ItemModel.MarkAsModified()
                ' Only an item that is attached propagates its dirty state to the parent
                ' collection. A detached item marks just itself.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old value is captured before ChangePropertyValue runs, so the hook receives
                ' the pre-change value even when the assignment succeeds.
                PropertyModified(Of Guid)("AcademicYear", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc fills result and returns True when a user-defined label exists. Only
            ' when it returns False is the language string used, with the English text as the
            ' fallback.
            If Not UserGetLabelDsc("AcademicYear", result) Then
                result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Dim result As Boolean
            ' Any explicit Hide or Show from user code wins. Notspecified falls to the built-in
            ' rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hide
                    result = False
                Case CheckVisibilityEnum.Show
                    result = True
                Case CheckVisibilityEnum.Notspecified
                    ' Every view mode reaches Case Else here, so an unspecified override always
                    ' shows this field.
                    Select Case ViewMode
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' In Visual Basic, comparing with "" is also True when the result is Nothing, so a
            ' missing user tooltip and an empty one both fall through to the language string.
            Dim result As String = UserDefinedToolTip("AcademicYear")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblActivityPlanYear", "ActivityPlan")>
    Public Property ActivityPlan As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ActivityPlan
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                result = LKActivityPlanYearViewModel.GetValue(Of Guid)("ActivityPlan")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ActivityPlan
                ' Same write-through pattern as AcademicYear. The extra notification refreshes the
                ' ActivityPlan lookup-object binding.
                If ChangePropertyValue(Of Guid)(ItemModel.ActivityPlan, value, "ActivityPlan") Then
                    RaisePropertyChanged("ActivityPlan")
                    RaisePropertyChanged("ActivityPlan_ActivityPlanLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("ActivityPlan", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlan", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case CheckVisibilityEnum.Hide
                    result = False
                Case CheckVisibilityEnum.Show
                    result = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ActivityPlan")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ActivityPlan_ToolTip", "Enter Activity Plan")
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblActivityPlanYear", "ActivityPlanYear")>
    Public Property ActivityPlanYear As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.ActivityPlanYear
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                ' The lookup row stores this record's own key under the column name "ID", not
                ' "ActivityPlanYear", so the name read differs from the property name.
                result = LKActivityPlanYearViewModel.GetValue(Of Guid)("ID")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ActivityPlanYear
                ' No lookup-object notification is raised here, unlike the foreign-key properties,
                ' because this is the record's own key.
                If ChangePropertyValue(Of Guid)(ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
                    RaisePropertyChanged("ActivityPlanYear")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("ActivityPlanYear", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case CheckVisibilityEnum.Hide
                    result = False
                Case CheckVisibilityEnum.Show
                    result = True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ActivityPlanYear")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ActivityPlanYear_ToolTip", "Enter Activity Plan Year")
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblActivityPlanYear", "ActivityRate")>
    Public Property ActivityRate As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Copies the nullable value or Nothing. The result matches ItemModel.ActivityRate
                ' in both cases.
                If ItemModel.ActivityRate.HasValue Then
                    result = ItemModel.ActivityRate
                Else
                    result = Nothing
                End If
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                result = LKActivityPlanYearViewModel.GetValue(Of Guid?)("ActivityRate")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ActivityRate
                If ChangePropertyValue(Of Guid?)(ItemModel.ActivityRate, value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    ' ActivityRate_Visible depends on whether a rate is set in View mode, so it
                    ' must be re-evaluated whenever the rate changes.
                    RaisePropertyChanged("ActivityRate_Visible")
                    RaisePropertyChanged("ActivityRate_ActivityRateLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("ActivityRate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ActivityRate", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Has no storage of its own; the checkbox state is derived from whether ActivityRate holds a
    ''' value.
    ''' </summary>
    Public Property ActivityRate_IsChecked As Boolean
        Get
            Return ActivityRate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Captured before any change so PropertyModified receives the checkbox state as it was
            ' before this assignment.
            Dim oldValue As Boolean = ActivityRate.HasValue
            ' Unchecking clears the rate. Checking always selects the first available rate, even
            ' when a rate was already set, so re-checking replaces an earlier choice. With three
            ' available rates, checking picks the entry at index 0.
            If Not value Then
                ActivityRate = Nothing
            ElseIf AvailableActivityRateLK.Count = 0 Then
                DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
            Else
                ActivityRate_ActivityRateLK = AvailableActivityRateLK(0)
                RaisePropertyChanged("ActivityRate_ActivityRateLK")
            End If
            ' These notifications and PropertyModified fire on every assignment, including the
            ' no-rates branch where nothing changed.
            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")
            PropertyModified(Of Boolean)("ActivityRate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case CheckVisibilityEnum.Hide
                    result = False
                Case CheckVisibilityEnum.Show
                    result = True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If Not ActivityRate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ActivityRate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ActivityRate_ToolTip", "Enter Activity Rate")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ConfirmedDate_Formatted As String
        Get
            Dim result As String = ""
            ' A user-defined formatter takes priority. Otherwise a set date renders as two-digit
            ' day, abbreviated month name and two-digit year, using the current UI culture for the
            ' month name. An unset date stays "".
            If Not UserGetFormattedValue("ConfirmedDate", result) Then
                If ConfirmedDate.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConfirmedDate)
                End If
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblActivityPlanYear", "ConfirmedDate")>
    Public Property ConfirmedDate As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ConfirmedDate.HasValue Then
                    result = ItemModel.ConfirmedDate
                Else
                    result = Nothing
                End If
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                result = LKActivityPlanYearViewModel.GetValue(Of Date?)("ConfirmedDate")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.ConfirmedDate
                If ChangePropertyValue(Of Date?)(ItemModel.ConfirmedDate, value, "ConfirmedDate") Then
                    RaisePropertyChanged("ConfirmedDate")
                    ' The formatted text and the View-mode visibility both derive from this value,
                    ' so they are notified together with it.
                    RaisePropertyChanged("ConfirmedDate_Formatted")
                    RaisePropertyChanged("ConfirmedDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Date?)("ConfirmedDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConfirmedDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ConfirmedDate", result) Then
                result = XperiosLanguage.GetLanguageString("ConfirmedDate", "Confirmed Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Like ActivityRate_IsChecked, the checkbox is derived entirely from whether ConfirmedDate has
    ''' a value.
    ''' </summary>
    Public Property ConfirmedDate_IsChecked As Boolean
        Get
            Return ConfirmedDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = ConfirmedDate.HasValue
            ' Checking stamps today's date with the time part removed, overwriting any earlier
            ' confirmed date. Unchecking clears it. With no ItemModel the setter is a no-op and
            ' the box reads back unchecked.
            ConfirmedDate = If(value, New Date?(Date.Now.Date), Nothing)
            RaisePropertyChanged("ConfirmedDate_IsChecked")
            RaisePropertyChanged("ConfirmedDate_Visible")
            PropertyModified(Of Boolean)("ConfirmedDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ConfirmedDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ConfirmedDate")
                Case CheckVisibilityEnum.Hide
                    result = False
                Case CheckVisibilityEnum.Show
                    result = True
                Case CheckVisibilityEnum.Notspecified
                    ' In View mode an empty confirmed date is hidden rather than shown blank. In
                    ' every other mode the field is shown so it can be filled in.
                    If ViewMode = ViewModeEnum.View Then
                        If Not ConfirmedDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property ConfirmedDate_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("ConfirmedDate")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("ConfirmedDate_ToolTip", "Enter Confirmed Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Discount", result) Then
                ' String.Format with no provider formats the Single using the thread's current
                ' culture, so 12.5 may render as "12.5" or "12,5".
                result = String.Format("{0}", Discount)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblActivityPlanYear", "Discount")>
    Public Property Discount As Single
        Get
            Dim result As Single
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is 1.0, while the no-source fallback is 0.0, so designers
                ' see a non-zero discount.
                result = 1.0F
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.Discount
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                result = LKActivityPlanYearViewModel.GetValue(Of Single)("Discount")
            Else
                result = 0.0F
            End If
            Return result
        End Get
        Set(ByVal value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Single = ItemModel.Discount
                If ChangePropertyValue(Of Single)(ItemModel.Discount, value, "Discount") Then
                    RaisePropertyChanged("Discount")
                    RaisePropertyChanged("Discount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Single)("Discount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Discount", result) Then
                result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Discount")
                Case CheckVisibilityEnum.Hide
                    result = False
                Case CheckVisibilityEnum.Show
                    result = True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Zero counts as no discount, so View mode hides the field when Discount
                        ' is 0.
                        If Discount = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Discount_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("Discount")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DiscountType", result) Then
                ' Maps the one-letter code stored in DiscountType to display text. Nothing and any
                ' code other than N, P or V render as "". These texts do not go through
                ' XperiosLanguage, unlike the labels.
                If DiscountType Is Nothing Then
                    result = ""
                Else
                    Select Case DiscountType
                        Case "N"
                            result = "None"
                        Case "P"
                            result = "Percentage Discount"
                        Case "V"
                            result = "Value Discount"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblActivityPlanYear", "DiscountType", MaxLength:=1)>
    Public Property DiscountType As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "N"
            ElseIf ItemModel IsNot Nothing Then
                result = ItemModel.DiscountType
            ElseIf LKActivityPlanYearViewModel IsNot Nothing Then
                result = LKActivityPlanYearViewModel.GetValue(Of String)("DiscountType")
            Else
                result = Nothing
            End If
            Return result
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely: no change, no notification and no modified
            ' flag. This property therefore cannot clear the code, while any non-Nothing string,
            ' including one longer than the editor's MaxLength, is passed on.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DiscountType
                If ChangePropertyValue(Of String)(ItemModel.DiscountType, value, "DiscountType") Then
                    RaisePropertyChanged("DiscountType")
                    RaisePropertyChanged("DiscountType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("DiscountType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountType", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountType", "Discount Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiscountType")
                Case CheckVisibilityEnum.Hide
                    result = False
                Case CheckVisibilityEnum.Show
                    result = True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' The = "" comparison is also True for Nothing in Visual Basic, so View
                        ' mode hides both a missing and an empty discount type.
                        If DiscountType = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the individual discount-type choices, each with its own override
    ''' key. With no override, the option is shown in every view mode, unlike the field-level
    ''' DiscountType_Visible.
    ''' </summary>
    Public ReadOnly Property DiscountType_None_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiscountType_None")
                Case CheckVisibilityEnum.Hide
                    result = False
                Case CheckVisibilityEnum.Show
                    result = True
                Case CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountType_PercentageDiscount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiscountType_PercentageDiscount")
                Case CheckVisibilityEnum.Hide
                    result = False
                Case CheckVisibilityEnum.Show
                    result = True
                Case CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountType_ValueDiscount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("DiscountType_ValueDiscount")
                Case CheckVisibilityEnum.Hide
                    result = False
                Case CheckVisibilityEnum.Show
                    result = True
                Case CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same override-then-language fallback as the other tooltips, keyed on "DiscountType_ToolTip"
    ''' for the translated text.
    ''' </summary>
    Public ReadOnly Property DiscountType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("DiscountType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("DiscountType_ToolTip", "Enter Discount Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Frequency_Formatted As String
        Get
            Dim result As String = ""
            ' A user formatter wins. Otherwise the one-letter Frequency code maps to its display
            ' word. Nothing and unrecognised codes give "", so for example "W" shows as Weekly and
            ' "X" shows nothing.
            If Not UserGetFormattedValue("Frequency", result) Then
                If Frequency Is Nothing Then
                    result = ""
                Else
                    Select Case Frequency
                        Case "B"
                            result = "BiWeekly"
                        Case "M"
                            result = "Monthly"
                        Case "N"
                            result = "None"
                        Case "W"
                            result = "Weekly"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

End Class

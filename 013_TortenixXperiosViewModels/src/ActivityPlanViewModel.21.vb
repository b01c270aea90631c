' Partial view model for one activity plan. It exposes service-type and VAT-code lookup fields,
' each with a display value, a label and a visibility flag, along with schedule, teacher and
' session properties for an activity plan screen. Visibility first asks UserCodeCheckVisibility
' and uses the built-in rule only when that call returns Notspecified. Labels and formatted values
' likewise go through the UserGetLabelDsc and UserGetFormattedValue hooks before the defaults
' apply. Many results depend on ParentCollection, mainly its ScheduleOwnerType, AcademicYearNo and
' diary collection, so that collection must be set before these properties are read.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Linq
Imports Tortenix.Xperios.DAL
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Core.ModelStateExtensions

Imports Tortenix.Xperios.Models.PayrollSchemeModelModule

Imports Tortenix.Xperios.Models.XperiosEnums

Partial Public Class ActivityPlanViewModel

#Region "VSEditor"

#Region "tblServiceType"

    ''' <summary>
    ''' User code decides first: Hide gives False and Show gives True. On Notspecified, view mode
    ''' hides the area when ServiceType_Area is Nothing, and edit mode always shows it. Any other
    ''' enum value gives False.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DetailViewMode.ViewMode Then
                        If Me.ServiceType_Area Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads through the service-type lookup with ?. so a missing lookup gives Nothing rather than
    ''' throwing. The designer always gets a fixed sample date, so the field has something to
    ''' render.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            Return ServiceType_ServiceTypeLK?.InvoiceFrom
        End Get
    End Property

    ''' <summary>
    ''' A user hook that returns True supplies the text in mm. Otherwise the date is written as
    ''' two-digit day, short month name in the current UI culture and two-digit year, joined by
    ''' hyphens. With no date, the result stays the empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim mm As String = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrom", mm) = False Then
                If ServiceType_InvoiceFrom.HasValue Then mm = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ServiceType_InvoiceFrom)
            End If
            Return mm
        End Get
    End Property


    ''' <summary>
    ''' UserGetLabelDsc may fill mm and return True to override the label. Otherwise the language
    ''' table is asked for key InvoiceFrom, with "Invoice From" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim mm As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrom", mm) = False Then
                mm = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return mm
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the area: Hide and Show are final. With Notspecified in view mode, a null
    ''' InvoiceFrom (no lookup or no date) hides the field. In any other mode it is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DetailViewMode.ViewMode Then
                        If Me.ServiceType_InvoiceFrom Is Nothing Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Uses the shared Archive language key, so this label and VATCode_Archive_Label resolve to the
    ''' same text unless a user hook overrides one of them.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim mm As String = ""
            If UserGetLabelDsc("ServiceType_Archive", mm) = False Then
                mm = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return mm
        End Get
    End Property


    ''' <summary>
    ''' Both branches of the inner Select return True, so under Notspecified the archive field shows
    ''' in every view mode. Only an explicit Hide, or an unknown enum value, makes it False.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewMode.ViewMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblVATCode"

    ''' <summary>
    ''' Null-conditional read: gives Nothing when the VAT code lookup is not loaded.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If IsDesignMode Then Return "(VATCodeDsc Value)"
            Return VATCode_VATCodeLK?.VATCodeDsc
        End Get
    End Property


    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim mm As String = ""
            If UserGetLabelDsc("VATCode_VATCodeDsc", mm) = False Then
                ' The language key is VATCodeDsc, but the fallback text is "VATCode".
                mm = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return mm
        End Get
    End Property


    ''' <summary>
    ''' VB compares a Nothing string equal to "", so in view mode the field is hidden both when the
    ''' lookup is missing and when the description is empty.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DetailViewMode.ViewMode Then
                        If Me.VATCode_VATCodeDsc = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A missing lookup is turned into 0D so the property can stay a non-nullable Decimal. The
    ''' designer sees a rate of 1.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            If IsDesignMode Then Return 1
            Return If(VATCode_VATCodeLK?.VATRate, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Without a user hook, the text is Decimal.ToString with the current thread culture and no
    ''' fixed number format.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim mm As String = ""
            If UserGetFormattedValue("VATCode_VATRate", mm) = False Then
                mm = VATCode_VATRate.ToString
            End If
            Return mm
        End Get
    End Property


    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim mm As String = ""
            If UserGetLabelDsc("VATCode_VATRate", mm) = False Then
                mm = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return mm
        End Get
    End Property


    ''' <summary>
    ''' In view mode a rate of 0 hides the field. A missing lookup also yields 0, so a real zero
    ''' rate and an absent VAT code look the same here.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DetailViewMode.ViewMode Then
                        If Me.VATCode_VATRate = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Null-conditional read from the VAT code lookup; Nothing when the lookup is absent.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If IsDesignMode Then Return "(VATCodeRef Value)"
            Return VATCode_VATCodeLK?.VATCodeRef
        End Get
    End Property


    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim mm As String = ""
            If UserGetLabelDsc("VATCode_VATCodeRef", mm) = False Then
                mm = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If
            Return mm
        End Get
    End Property


    ''' <summary>
    ''' In view mode the field is hidden when the reference is Nothing or empty, since VB treats
    ''' both as equal to "".
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.DetailViewMode.ViewMode Then
                        If Me.VATCode_VATCodeRef = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim mm As String = ""
            If UserGetLabelDsc("VATCode_Archive", mm) = False Then
                mm = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return mm
        End Get
    End Property


    ''' <summary>
    ''' Like ServiceType_Archive_Visible, Notspecified yields True in every view mode.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.DetailViewMode.ViewMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' Plain auto-property: it raises no change notification and nothing else in this file reads
    ''' it.
    ''' </summary>
    Public Property SchoolDebtor As Guid

    ''' <summary>
    ''' True only when the service type's category is Allowance. Venue_Visible and
    ''' AvailableServiceTypeLKForEdit also work from the same category.
    ''' </summary>
    Public ReadOnly Property IsAllowance As Boolean
        Get
            Return ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Allowance
        End Get
    End Property

    ''' <summary>
    ''' Setting the property affects the diary as well as this plan.
    ''' </summary>
    Public Property ScheduleMode As ScheduleModeEnum
        Get
            Return m_ScheduleMode
        End Get
        Set(ByVal Value As ScheduleModeEnum)

            ' ChangePropertyValue gates the work, so assigning the current mode again raises
            ' nothing and leaves the diary alone.
            If ChangePropertyValue(m_ScheduleMode, Value) Then
                RaisePropertyChanged("ScheduleMode")
                ' The diary's AllowEdit is touched only when the diary collection and its current
                ' list view model both exist. Otherwise the mode changes here but the diary keeps
                ' its old edit setting. EditMode turns diary editing on, and any other mode turns
                ' it off.
                If ParentCollection.DiaryViewModelCollection IsNot Nothing Then
                    If ParentCollection.DiaryViewModelCollection.CurrentListViewModel IsNot Nothing Then
                        If Value = ScheduleModeEnum.EditMode Then
                            ParentCollection.DiaryViewModelCollection.AllowEdit = True
                        Else
                            ParentCollection.DiaryViewModelCollection.AllowEdit = False
                        End If
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter notifies only when a different list is assigned. Adding to or removing from the
    ''' existing list does not go through this setter and raises nothing.
    ''' </summary>
    Public Property ActivityPlanYearsLoaded As List(Of Guid)
        Get
            Return m_ActivityPlanYearsLoaded
        End Get
        Set(ByVal Value As List(Of Guid))

            If ChangePropertyValue(m_ActivityPlanYearsLoaded, Value) Then
                RaisePropertyChanged("ActivityPlanYearsLoaded")
            End If
        End Set
    End Property

#Region "Start Date Display Limits"

    ''' <summary>
    ''' First day of the academic year: day 1 of the configured start month in
    ''' ParentCollection.AcademicYearNo. With year N and start month 9 this is 1 September of N. A
    ''' month outside 1 to 12 makes the Date constructor throw ArgumentOutOfRangeException.
    ''' </summary>
    Public ReadOnly Property StartDate_DisplayDateStart As Date
        Get
            Return New Date(ParentCollection.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
        End Get
    End Property

    ''' <summary>
    ''' Last day of the academic year, found by going to the first day of the next academic year and
    ''' stepping back one day. With year N and month 9 this gives 31 August of N+1. With month 1 it
    ''' gives 31 December of N. Together with StartDate_DisplayDateStart this bounds a twelve-month
    ''' window.
    ''' </summary>
    Public ReadOnly Property StartDate_DisplayDateEnd As Date
        Get
            Dim mm As New Date(ParentCollection.AcademicYearNo + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
            mm = mm.AddDays(-1)
            Return mm.Date
        End Get
    End Property

    ''' <summary>
    ''' Passes the parent collection's pupil activity collection straight through, so it is Nothing
    ''' whenever the parent's is.
    ''' </summary>
    Public ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            Return ParentCollection.PupilActivityViewModelCollection
        End Get
    End Property

#End Region


    ''' <summary>
    ''' The allowance plan type is offered only when the schedule belongs to a school class.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Allowance_Visible As Boolean
        Get
            Return ParentCollection.ScheduleOwnerType = ScheduleOwnerTypeEnum.SchoolClass
        End Get
    End Property

    ''' <summary>
    ''' Select Case True runs the first case whose expression is True. A category for which
    ''' IsSchoolTuitionServiceType holds gives "School", and every other category gives "Venue". The
    ''' strings are returned as literals, not through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Venue_Label As String
        Get
            Select Case True
                Case ServiceTypeModel.IsSchoolTuitionServiceType(ServiceType_ServiceTypeCategory)
                    Return "School"
                Case ServiceTypeModel.IsSchoolTuitionServiceType(ServiceType_ServiceTypeCategory)
                    Return "Centre"
                Case Else
                    Return "Venue"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The venue is hidden for schedules owned by a parent or a pupil, and for allowance service
    ''' types. In all other cases it is shown.
    ''' </summary>
    Public ReadOnly Property Venue_Visible As Boolean
        Get
            If ParentCollection.ScheduleOwnerType = ScheduleOwnerTypeEnum.Parent OrElse ParentCollection.ScheduleOwnerType = ScheduleOwnerTypeEnum.Pupil Then
                Return False
            End If
            If ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Allowance Then
                Return False
            End If
            Return True
        End Get
    End Property


    Public ReadOnly Property SelectVenue_ToolTip As String
        Get
            Return "Select Venue"
        End Get
    End Property

#Region "Drag Drop Interface"

    ''' <summary>
    ''' Override that raises IsDragMouseOver only when the value actually changes, so repeated
    ''' drag-over events with the same state cause no extra notifications.
    ''' </summary>
    Public Overrides Property IsDragMouseOver As Boolean
        Get
            Return m_IsDragMouseOver
        End Get
        Set(ByVal Value As Boolean)
            If ChangePropertyValue(m_IsDragMouseOver, Value) Then RaisePropertyChanged("IsDragMouseOver")
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Builds a new list on every read: the available service types in the same category as the
    ''' current one. The category can therefore not change through this list.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLKForEdit As List(Of LKServiceTypeViewModel)
        Get
            Dim lk = AvailableServiceTypeLK.Where(Function(x) x.ServiceTypeCategory = ServiceType_ServiceTypeCategory).ToList
            Return lk
        End Get
    End Property

    ''' <summary>
    ''' Calls the getter above, so the filter runs again on each read. A single match is normally
    ''' the current type, which leaves nothing to choose, so the selector shows only when two or
    ''' more exist.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLKForEdit_Visible As Boolean
        Get
            Return AvailableServiceTypeLKForEdit.Count > 1
        End Get
    End Property


#Region "Columns"


    ''' <summary>
    ''' These column and label properties write straight to their fields and raise no
    ''' PropertyChanged, unlike the ChangePropertyValue setters elsewhere in this class. A view
    ''' reading them gets the value present at the time of the read.
    ''' </summary>
    Public Property ShowSelectCheckBox As Boolean
        Get
            Return _ShowSelectCheckBox
        End Get
        Set(value As Boolean)
            _ShowSelectCheckBox = value
        End Set
    End Property

    Public Property ShowStatusInGrid As Boolean
        Get
            Return _ShowStatusInGrid
        End Get
        Set(value As Boolean)
            _ShowStatusInGrid = value
        End Set
    End Property

    Public Property ShowPupilDetailsInGrid As Boolean
        Get
            Return _ShowPupilDetailsInGrid
        End Get
        Set(value As Boolean)
            _ShowPupilDetailsInGrid = value
        End Set
    End Property

    Public Property ShowFinanceInGrid As Boolean
        Get
            Return _ShowFinanceInGrid
        End Get
        Set(value As Boolean)
            _ShowFinanceInGrid = value
        End Set
    End Property

    Public Property ShowVenueInGrid As Boolean
        Get
            Return _ShowVenueInGrid
        End Get
        Set(value As Boolean)
            _ShowVenueInGrid = value
        End Set
    End Property

    Public Property ShowActivityDscInGrid As Boolean
        Get
            Return _ShowActivityDscInGrid
        End Get
        Set(value As Boolean)
            _ShowActivityDscInGrid = value
        End Set
    End Property

    Public Property ShowActivityTypeInGrid As Boolean
        Get
            Return _ShowActivityTypeInGrid
        End Get
        Set(value As Boolean)
            _ShowActivityTypeInGrid = value
        End Set
    End Property


    Public Property FirstName_ColLabel As String
        Get
            Return _FirstName_ColLabel
        End Get
        Set(Value As String)
            _FirstName_ColLabel = Value
        End Set
    End Property

    Public Property LastName_ColLabel As String
        Get
            Return _LastName_ColLabel
        End Get
        Set(Value As String)
            _LastName_ColLabel = Value
        End Set
    End Property

    Public Property VenueContactID_ColLabel As String
        Get
            Return _VenueContactID_ColLabel
        End Get
        Set(Value As String)
            _VenueContactID_ColLabel = Value
        End Set
    End Property

    Public Property ActivityType_ColLabel As String
        Get
            Return _ActivityType_ColLabel
        End Get
        Set(Value As String)
            _ActivityType_ColLabel = Value
        End Set
    End Property

    Public Property ActivityDsc_ColLabel As String
        Get
            Return _ActivityDsc_ColLabel
        End Get
        Set(Value As String)
            _ActivityDsc_ColLabel = Value
        End Set
    End Property

    Public Property ActivityDate_ColLabel As String
        Get
            Return _ActivityDate_ColLabel
        End Get
        Set(Value As String)
            _ActivityDate_ColLabel = Value
        End Set
    End Property

    Public Property TransValue_ColLabel As String
        Get
            Return _TransValue_ColLabel
        End Get
        Set(Value As String)
            _TransValue_ColLabel = Value
        End Set
    End Property

    Public Property Balance_ColLabel As String
        Get
            Return _Balance_ColLabel
        End Get
        Set(Value As String)
            _Balance_ColLabel = Value
        End Set
    End Property

    Public Property Status_ColLabel As String
        Get
            Return _Status_ColLabel
        End Get
        Set(Value As String)
            _Status_ColLabel = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Org values are plain stores without notification. Nothing in this file reads them after they
    ''' are set.
    ''' </summary>
    Public Property OrgStartDate As Date
        Get
            Return _OrgStartDate
        End Get
        Set(value As Date)
            _OrgStartDate = value
        End Set
    End Property

    Public Property OrgEndDate As Date?
        Get
            Return _OrgEndDate
        End Get
        Set(value As Date?)
            _OrgEndDate = value
        End Set
    End Property


    ''' <summary>
    ''' Private and without notification, so only code inside this class can read or set it.
    ''' </summary>
    Private Property OrgActivityPlanDsc As String
        Get
            Return _OrgActivityPlanDsc
        End Get
        Set(value As String)
            _OrgActivityPlanDsc = value
        End Set
    End Property

    Private Property OrgServiceType As Guid
        Get
            Return _OrgServiceType
        End Get
        Set(value As Guid)
            _OrgServiceType = value
        End Set
    End Property

    Private Property OrgIgnoreBankHolidays As Boolean
        Get
            Return _OrgIgnoreBankHolidays
        End Get
        Set(value As Boolean)
            _OrgIgnoreBankHolidays = value
        End Set
    End Property

    ''' <summary>
    ''' Notifying properties: each raises PropertyChanged with its own name, and only when
    ''' ChangePropertyValue reports a new value.
    ''' </summary>
    Public Property CurrentActivityPlanYear_Status As String
        Get
            Return m_CurrentActivityPlanYear_Status
        End Get
        Set(ByVal Value As String)
            If ChangePropertyValue(m_CurrentActivityPlanYear_Status, Value) Then
                RaisePropertyChanged("CurrentActivityPlanYear_Status")
            End If
        End Set
    End Property

    Public Property DayName As String
        Get
            Return m_DayName
        End Get
        Set(ByVal Value As String)
            If ChangePropertyValue(m_DayName, Value) Then
                RaisePropertyChanged("DayName")
            End If
        End Set
    End Property


    Public Property Time As String
        Get
            Return m_Time
        End Get
        Set(ByVal Value As String)
            If ChangePropertyValue(m_Time, Value) Then
                RaisePropertyChanged("Time")
            End If
        End Set
    End Property

    Public Property Duration As String
        Get
            Return m_Duration
        End Get
        Set(ByVal Value As String)
            If ChangePropertyValue(m_Duration, Value) Then
                RaisePropertyChanged("Duration")
            End If
        End Set
    End Property

#Region "Current Teacher Details"

    ''' <summary>
    ''' Joins each teacher's first and last name with a space, then joins the teachers with "|". Two
    ''' teachers give "First1 Last1|First2 Last2". A Nothing or empty list gives "". Because the
    ''' separator is added only once mm is non-empty, there is no leading or trailing "|".
    ''' </summary>
    Public ReadOnly Property CurrentTeacherNames As String
        Get
            Dim mm As String = ""
            If TeacherSummaryList IsNot Nothing Then
                For Each item As ITeacherSummary In TeacherSummaryList
                    If mm <> "" Then
                        mm += "|"
                    End If
                    mm += StringExtensions.CombineWithSpace(item.FirstName, item.LastName)
                Next
            End If
            Return mm
        End Get
    End Property

    ''' <summary>
    ''' Plain property with no notification, so CurrentTeacherNames is not re-announced when the
    ''' list is replaced.
    ''' </summary>
    Public Property TeacherSummaryList As List(Of ITeacherSummary)
        Get
            Return _TeacherSummaryList
        End Get
        Set(value As List(Of ITeacherSummary))
            _TeacherSummaryList = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so a plan can have no primary teacher. The setter notifies only on a real change.
    ''' </summary>
    Public Property PrimaryTeacher As Guid?
        Get
            Return m_PrimaryTeacher
        End Get
        Set(ByVal value As Guid?)

            If ChangePropertyValue(m_PrimaryTeacher, value) Then
                RaisePropertyChanged("PrimaryTeacher")
            End If
        End Set
    End Property

    Public Property DayNo As Integer
        Get
            Return m_DayNo
        End Get
        Set(ByVal Value As Integer)
            If ChangePropertyValue(m_DayNo, Value) Then
                RaisePropertyChanged("DayNo")
            End If
        End Set
    End Property

    Public Property TeacherFirstDiaryDate As Date?
        Get
            Return m_TeacherFirstDiaryDate
        End Get
        Set(value As Date?)
            If ChangePropertyValue(m_TeacherFirstDiaryDate, value) Then RaisePropertyChanged("TeacherFirstDiaryDate")
        End Set
    End Property

    Public Property TeacherLastDiaryDate As Date?
        Get
            Return m_TeacherLastDiaryDate
        End Get
        Set(value As Date?)
            If ChangePropertyValue(m_TeacherLastDiaryDate, value) Then RaisePropertyChanged("TeacherLastDiaryDate")
        End Set
    End Property

    Public Property ConfirmedLastDiaryDate As Date?
        Get
            Return m_ConfirmedLastDiaryDate
        End Get
        Set(value As Date?)
            If ChangePropertyValue(m_ConfirmedLastDiaryDate, value) Then RaisePropertyChanged("ConfirmedLastDiaryDate")
        End Set
    End Property

    ''' <summary>
    ''' Session counts. Each setter raises PropertyChanged for its own name and raises nothing else.
    ''' </summary>
    Public Property NoOfSessions As Integer
        Get
            Return m_NoOfSessions
        End Get
        Set(ByVal Value As Integer)
            If ChangePropertyValue(m_NoOfSessions, Value) Then RaisePropertyChanged("NoOfSessions")
        End Set
    End Property

    Public Property NoffSessionsToDate As Integer
        Get
            Return m_NoffSessionsToDate
        End Get
        Set(ByVal Value As Integer)
            If ChangePropertyValue(m_NoffSessionsToDate, Value) Then RaisePropertyChanged("NoffSessionsToDate")
        End Set
    End Property

    Public Property NoOfSessionsDelivered As Integer
        Get
            Return m_NoOfSessionsDelivered
        End Get
        Set(ByVal Value As Integer)
            If ChangePropertyValue(m_NoOfSessionsDelivered, Value) Then RaisePropertyChanged("NoOfSessionsDelivered")
        End Set
    End Property

    Public Property MasterOwnerFirstDiaryDate As Date?
        Get
            Return m_MasterOwnerFirstDiaryDate
        End Get
        Set(value As Date?)
            If ChangePropertyValue(m_MasterOwnerFirstDiaryDate, value) Then RaisePropertyChanged("MasterOwnerFirstDiaryDate")
        End Set
    End Property


    Public Property MasterOwnerLastDiaryDate As Date?
        Get
            Return m_MasterOwnerLastDiaryDate
        End Get
        Set(value As Date?)
            If ChangePropertyValue(m_MasterOwnerLastDiaryDate, value) Then RaisePropertyChanged("MasterOwnerLastDiaryDate")
        End Set
    End Property


    ''' <summary>
    ''' Applies only to school-class schedules; any other owner type gives False.
    ''' </summary>
    Public ReadOnly Property CurrentTeacher As Boolean
        Get
            If ParentCollection.ScheduleOwnerType <> ScheduleOwnerTypeEnum.SchoolClass Then Return False
            ' True in any of these cases. First, the teacher has no first diary date. Second, now
            ' lies after the teacher's first date and on or before their last. Third, the master
            ' schedule has ended and the teacher's last date matches its last date. Fourth, the
            ' master schedule has not started and the teacher's first date matches its first date.
            ' A lifted comparison with a null date yields Nothing, which never makes a clause
            ' True, and a final Nothing converts to False. Date.Now is read again for each clause.
            Return Not TeacherFirstDiaryDate.HasValue OrElse
                    (TeacherFirstDiaryDate < Date.Now AndAlso
                    TeacherLastDiaryDate >= Date.Now) OrElse
                    (MasterOwnerLastDiaryDate < Date.Now AndAlso
                    TeacherLastDiaryDate = MasterOwnerLastDiaryDate) OrElse
                    (MasterOwnerFirstDiaryDate > Date.Now AndAlso
                    TeacherFirstDiaryDate = MasterOwnerFirstDiaryDate)
        End Get
    End Property

    ''' <summary>
    ''' The exact opposite of the SchoolClass check that CurrentTeacher and
    ''' ActivityPlanType_Allowance_Visible use, so teachers appear in the summary only for owners
    ''' other than a school class.
    ''' </summary>
    Public ReadOnly Property ShowTeachersInSummary As Boolean
        Get
            Return ParentCollection.ScheduleOwnerType <> ScheduleOwnerTypeEnum.SchoolClass
        End Get
    End Property

    ''' <summary>
    ''' Hidden for the same two owner types as Venue_Visible, but without the allowance check.
    ''' </summary>
    Public ReadOnly Property ShowVenueDscInSummary As Boolean
        Get
            Return ParentCollection.ScheduleOwnerType <> ScheduleOwnerTypeEnum.Pupil AndAlso
                ParentCollection.ScheduleOwnerType <> ScheduleOwnerTypeEnum.Parent
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Spreads a change upward only while the parent collection is in view mode. Then both the
    ''' owning list's parent view model and the root view model are flagged. A plan that becomes
    ''' unmodified does not clear those flags, and changes made in other modes are not spread from
    ''' here.
    ''' </summary>
    Public Overrides Sub ModifiedChanged()
        If Modified _
        AndAlso Me.ParentCollection.ActivityPlanMode = ActivityPlanViewModelCollection.ActivityPlanModeEnum.ViewMode Then
            Me.ParentListCollection.ParentViewModel.Modified = True
            Me.ParentListCollection.RootViewModel.Modified = True
        End If
    End Sub

#End Region

End Class

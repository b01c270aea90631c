' Backs a non-working-time list and its calendar grid: entries are filtered to one service type,
' one contact or the organisation, and the academic year chosen in AcademicYearNo is laid out as
' 12 months of 6 Monday-first weeks of 7 day cells. LoadDates builds that grid, stores it in
' YearList, and then uses DefineDayView and FindDay to mark the days each entry covers with
' morning and afternoon flags, and to mark bank holidays. ClearDayView undoes DefineDayView for
' one entry, and DisplayEditView opens an entry in a fly-in edit panel. Lookup lists come from the
' parent view model when this collection is a dependency, and from local fields otherwise.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class NonWorkingTimeViewModelCollection
    Inherits ListBaseViewModelCollection(Of NonWorkingTimeViewModel)

#Region "Lookup Description Labels"

#Region "AllLookupValues"
#End Region 'AllLookupValues

#Region "IndividualLookupValues"
#End Region 'IndividualLookupValues

#End Region 'Lookup Description Labels

#Region "Child Collection Incremental Update"
    ''' <summary>
    ''' Raises the root's UpdateStages by exactly one when at least one loaded item is added,
    ''' modified or deleted, however many there are; without a root it does nothing.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel Is Nothing Then Return

        If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
            RootViewModel.UpdateStages += 1
        End If
    End Sub
#End Region

#Region "Lookup Collections"
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                ' In dependency mode every lookup is read from the parent by property name, so
                ' these strings must match the parent's property names exactly.
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else 'IsDependancyViewModel)
                Return m_AcademicYearLK
            End If 'IsDependancyViewModel)
        End Get
        Set
            ' The setter always stores locally, but in dependency mode the getter ignores this
            ' field and asks the parent.
            m_AcademicYearLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else 'IsDependancyViewModel)
                ' Filtering runs on each read, using the field name "AcademicYear" and the full
                ' list from AcademicYearLK.
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            End If 'IsDependancyViewModel)
        End Get
    End Property

    Private m_LeaveTypeLK As List(Of LKLeaveTypeViewModel)
    Public Property LeaveTypeLK As List(Of LKLeaveTypeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLeaveTypeViewModel))("LeaveTypeLK")
            Else 'IsDependancyViewModel)
                Return m_LeaveTypeLK
            End If 'IsDependancyViewModel)
        End Get
        Set
            m_LeaveTypeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableLeaveTypeLK As List(Of LKLeaveTypeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLeaveTypeViewModel))("AvailableLeaveTypeLK")
            Else 'IsDependancyViewModel)
                Return FilterLookup(Of LKLeaveTypeViewModel)("LeaveType", LeaveTypeLK)
            End If 'IsDependancyViewModel)
        End Get
    End Property

    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
            Else 'IsDependancyViewModel)
                Return m_ServiceTypeLK
            End If 'IsDependancyViewModel)
        End Get
        Set
            m_ServiceTypeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
            Else 'IsDependancyViewModel)
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            End If 'IsDependancyViewModel)
        End Get
    End Property

#End Region 'Lookup Collections

    Public ReadOnly Property ShowAcademicYearSelection As Boolean
        Get
            ' False only for the Organisation type; contact and service type views show the
            ' academic year picker.
            Return NonWorkingTimeType <> NonWorkingTimeTypeEnum.Organisation
        End Get
    End Property

    Public ReadOnly Property Title As String
        Get
            ' Organisation and any other type fall to the empty title.
            Select Case NonWorkingTimeType
                Case NonWorkingTimeTypeEnum.ContactID
                    Return "Dates when the Contact does not allow any Activity"
                Case NonWorkingTimeTypeEnum.ServiceType
                    Return "Dates when any Activity defined with this Service Type cannot be scheduled"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Private m_NonWorkingTimeType As NonWorkingTimeTypeEnum
    Public Property NonWorkingTimeType As NonWorkingTimeTypeEnum
        Get
            Return m_NonWorkingTimeType
        End Get
        Set
            ' Title and ShowAcademicYearSelection are derived from this value, so they are
            ' re-announced only when ChangePropertyValue reports a change.
            If ChangePropertyValue(m_NonWorkingTimeType, Value, "") Then
                RaisePropertyChanged("NonWorkingTimeType")
                RaisePropertyChanged("Title")
                RaisePropertyChanged("ShowAcademicYearSelection")
            End If
        End Set
    End Property

    Private m_AcademicYearNo As Integer
    Public Property AcademicYearNo As Integer
        Get
            Return m_AcademicYearNo
        End Get
        Set
            ' The year number is the key into YearList and the calendar year used by LoadDates and
            ' FindDay.
            If ChangePropertyValue(m_AcademicYearNo, Value, "") Then
                RaisePropertyChanged("AcademicYearNo")

                IsBusy = True
                Task.Run(Async Function()
                         End Function)
            End If
        End Set
    End Property

    ''' <summary>
    ''' ContactID and ServiceType are the keys GetFilteredList matches on; AcademicYear is passed on
    ''' to the edit view model.
    ''' </summary>
    Public Property ContactID As Guid
    Public Property ServiceType As Guid
    Public Property AcademicYear As Guid
    Private ProcessedLookups As HashSet(Of Tuple(Of Guid, Guid)) = New HashSet(Of Tuple(Of Guid, Guid))()
    ''' <summary>
    ''' Keyed by academic year number; LoadDates adds the grid for the current AcademicYearNo.
    ''' </summary>
    Public Property YearList As Dictionary(Of Integer, YearViewModel) = New Dictionary(Of Integer, YearViewModel)
    Public ReadOnly Property YearMonthList As List(Of MonthViewModel)
        Get
            ' Zero means no year is chosen; a non-zero year that LoadDates has not loaded makes
            ' the dictionary lookup throw KeyNotFoundException.
            If AcademicYearNo = 0 Then
                Return Nothing
            Else 'AcademicYearNo = 0
                Return YearList.Item(AcademicYearNo).MonthList
            End If 'AcademicYearNo = 0
        End Get
    End Property

    Public ReadOnly Property PreviousYear_ToolTip As String
        Get
            ' Uses the language string for the key, with "Previous Year" as the fallback text.
            Return XperiosLanguage.GetLanguageString("PreviousYear_ToolTip", "Previous Year")
        End Get
    End Property

    Public ReadOnly Property NextYear_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("NextYear_ToolTip", "Next Year")
        End Get
    End Property

    Private m_SelectedDayViewModel As DayViewModel
    Public Property SelectedDayViewModel As DayViewModel
        Get
            Return m_SelectedDayViewModel
        End Get
        Set
            If ChangePropertyValue(m_SelectedDayViewModel, Value, "") Then
                RaisePropertyChanged("SelectedDayViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Dependency mode is the default, so lookups come from the parent unless False is passed;
    ''' InitialiseViewModel runs only after root, parent and mode are set.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region "Collection Filtering"
    Public Overrides Function GetFilteredList() As IEnumerable(Of NonWorkingTimeViewModel)
        ' ServiceType and contact views drop archived entries; the Organisation branch keeps
        ' entries whose ContactID equals the fixed GUID, whether or not they are archived.
        If NonWorkingTimeType = NonWorkingTimeTypeEnum.ServiceType Then
            Return VmList.Where(Function(x) x.ServiceType = ServiceType AndAlso x.Archive = False)
        ElseIf NonWorkingTimeType = NonWorkingTimeTypeEnum.Organisation Then
            Return VmList.Where(Function(x) x.ContactID.HasValue AndAlso x.ContactID = Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF"))
        Else 'NonWorkingTimeType = NonWorkingTimeType.ServiceType
            ' Contact and every other type match on ContactID.
            Return VmList.Where(Function(x) x.ContactID = ContactID AndAlso x.Archive = False)
        End If 'NonWorkingTimeType = NonWorkingTimeType.ServiceType
    End Function
#End Region

#Region "Collection Columns"
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            ' A user-defined label wins; otherwise the language string is used, with the English
            ' text as fallback. Every label below follows this pattern.
            If Not UserGetLabelDsc("AcademicYear", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Approved_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Approved", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Approved", "Approved")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Archive_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactID_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Description_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Description", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property FromDate_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FromDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LeaveType_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LeaveType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LeaveType", "Leave Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("NonWorkingTime", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("NonWorkingTime", "Non Working Time")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ServiceType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ToDate_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ToDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return LabelDsc
        End Get
    End Property

#Region "Collection Filtering"
#End Region

#End Region

    Private Sub LoadDates()
        Dim NewYear As YearViewModel = New YearViewModel With {.NonWorkingTimeViewModelCollection = Me}
        ' The year starts on the 1st of the configured start month in calendar year
        ' AcademicYearNo, and each later month is reached by adding months to it.
        Dim YearStartDate As Date = New Date(AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)

        For MonthCounterIndex As Integer = 1 To 12
            Dim ThisMonth As MonthViewModel = New MonthViewModel With {.YearViewModel = NewYear}
            NewYear.MonthList.Add(ThisMonth)
            Dim DayCount As Int16 = 0
            Dim FirstDayofMonth As Date = YearStartDate.AddMonths(MonthCounterIndex - 1)
            ' DayOfWeek gives Sunday as 0; remapping it to 7 makes Monday 1 through Sunday 7, so
            ' each week row runs Monday to Sunday.
            Dim DayOfWeek As DayOfWeek = FirstDayofMonth.DayOfWeek
            If DayOfWeek = 0 Then
                DayOfWeek = 7
            End If
            Dim DaysInMonth As Integer = Date.DaysInMonth(FirstDayofMonth.Year, FirstDayofMonth.Month)
            ThisMonth.MonthDsc = FirstDayofMonth.ToString("MMMM")
            Dim DayNO As Int16 = 0
            ' A fixed 6 by 7 grid of 42 cells per month is enough for 31 days, even when the 1st
            ' falls on a Sunday.
            For WeekCounterIndex As Integer = 1 To 6
                Dim ThisWeek As WeekViewModel = New WeekViewModel With {.MonthViewModel = ThisMonth}
                ThisMonth.WeekList.Add(ThisWeek)
                For DayOfWeekIndex As Integer = 1 To 7
                    Dim ThisDay As DayViewModel = New DayViewModel With {.WeekViewModel = ThisWeek}
                    ThisWeek.DayList.Add(ThisDay)
                    DayCount += 1
                    ' AndAlso binds tighter than OrElse, so a cell is blank either when it lies in
                    ' week one before the weekday of the 1st, or once all days are placed. For a
                    ' month whose 1st is a Wednesday (3), cells 1 and 2 are blank and cell 3 gets
                    ' day 1.
                    If WeekCounterIndex = 1 AndAlso DayOfWeekIndex < DayOfWeek OrElse DayNO = DaysInMonth Then
                        ThisDay.DayDsc = ""
                    Else 'WeekCounterIndex = 1 AndAlso DayOfWeekIndex < DayOfWeek...
                        DayNO += 1
                        ThisDay.DayDsc = DayNO
                        ' The cell's date is the month's first day plus DayNO - 1 days, which is
                        ' the same layout FindDay relies on to locate a date.
                        ThisDay.DayDate = YearStartDate.AddMonths(MonthCounterIndex - 1).AddDays(DayNO - 1)
                        If NonWorkingTimeType = NonWorkingTimeTypeEnum.Organisation Then
                            ' Organisation days are flagged from the whole unfiltered VmList,
                            ' matching only an entry's start date, not the days after it.
                            If VmList.Where(Function(x) x.FromDate.Date = ThisDay.DayDate.Date).Any Then
                                ThisDay.NonWorkingTimeExists = True
                            End If
                        End If
                    End If 'WeekCounterIndex = 1 AndAlso DayOfWeekIndex < DayOfWeek...
                Next
            Next
        Next

        ' The grid must be stored before the loops below, because FindDay reads it from YearList.
        ' Dictionary.Add throws if this year is already loaded.
        YearList.Add(AcademicYearNo, NewYear)

        ' Only filtered entries with a backing model are drawn onto the grid.
        For Each ThisNonWorkingTimeVM In VmFilteredList.Where(Function(x) x.ItemModelBase IsNot Nothing)
            DefineDayView(ThisNonWorkingTimeVM)
        Next

        For Each BankHoliday In XperiosViewModel.BankHolidayModelList
            ' Holidays count within the half-open range from the year's start to the same day one
            ' year later.
            If BankHoliday.HolidayDate >= YearStartDate AndAlso BankHoliday.HolidayDate < YearStartDate.AddYears(1) Then
                Dim AddBHDay As DayViewModel = FindDay(BankHoliday.HolidayDate.Date)
                AddBHDay.BankHoliday = True
                AddBHDay.BankHolidayName = "Bank Holiday"
            End If
        Next

    End Sub

    Public Sub DefineDayView(NonWorkingTimeViewModel As NonWorkingTimeViewModel)
        Dim NonworkingDate As Date = NonWorkingTimeViewModel.FromDate
        ' The loop steps one day at a time from FromDate through ToDate's date. AddDays keeps
        ' FromDate's time of day, but only the date part is compared.
        Do While NonworkingDate.Date <= NonWorkingTimeViewModel.ToDate
            Dim NonWorkingTimeDayVm As DayViewModel = FindDay(NonworkingDate.Date)
            NonWorkingTimeDayVm.NonWorkingTimeViewModel = NonWorkingTimeViewModel
            ' Noon splits the halves. For example, from 3 Mar 14:00 to 5 Mar 10:00, 3 Mar gets
            ' only the afternoon, 4 Mar both halves, and 5 Mar only the morning; a one-day entry
            ' from 09:00 to 13:00 gets both halves.
            If NonworkingDate.Date = NonWorkingTimeViewModel.FromDate.Date AndAlso NonworkingDate.Date = NonWorkingTimeViewModel.ToDate.Date Then
                If NonworkingDate.Hour < 12 Then
                    NonWorkingTimeDayVm.MorningFlag = True
                End If 'NonworkingDate.Hour < 12
                If NonWorkingTimeViewModel.ToDate.Hour >= 12 Then
                    NonWorkingTimeDayVm.AfternoonFlag = True
                End If 'NonWorkingTimeViewModel.ToDate.Hour >= 12
            ElseIf NonworkingDate.Date = NonWorkingTimeViewModel.FromDate.Date Then
                If NonworkingDate.Hour < 12 Then
                    NonWorkingTimeDayVm.MorningFlag = True
                End If 'NonworkingDate.Hour < 12
                NonWorkingTimeDayVm.AfternoonFlag = True
            ElseIf NonworkingDate.Date = NonWorkingTimeViewModel.ToDate.Date Then
                NonWorkingTimeDayVm.MorningFlag = True
                If NonWorkingTimeViewModel.ToDate.Hour >= 12 Then
                    NonWorkingTimeDayVm.AfternoonFlag = True
                End If 'NonWorkingTimeViewModel.ToDate.Hour >= 12
            Else
                NonWorkingTimeDayVm.MorningFlag = True
                NonWorkingTimeDayVm.AfternoonFlag = True
            End If

            ' The day cell's displayed properties are re-announced after its entry and flags
            ' change.
            NonWorkingTimeDayVm.RaisePropertyChanged("Description")
            NonWorkingTimeDayVm.RaisePropertyChanged("TimeSpan")
            NonWorkingTimeDayVm.RaisePropertyChanged("Description_Visible")
            NonWorkingTimeDayVm.RaisePropertyChanged("TimeSpan_Visible")
            NonworkingDate = NonworkingDate.AddDays(1)
        Loop
    End Sub

    Public Sub ClearDayView(NonWorkingTimeViewModel As NonWorkingTimeViewModel)
        Dim NonworkingDate As Date = NonWorkingTimeViewModel.FromDate
        ' Walks the same day range as DefineDayView and removes the entry link and both half-day
        ' flags from each cell.
        Do While NonworkingDate.Date <= NonWorkingTimeViewModel.ToDate
            Dim NonWorkingTimeDayVm As DayViewModel = FindDay(NonworkingDate.Date)
            NonWorkingTimeDayVm.NonWorkingTimeViewModel = Nothing
            NonWorkingTimeDayVm.MorningFlag = False
            NonWorkingTimeDayVm.AfternoonFlag = False

            NonWorkingTimeDayVm.RaisePropertyChanged("Description")
            NonWorkingTimeDayVm.RaisePropertyChanged("TimeSpan")
            NonWorkingTimeDayVm.RaisePropertyChanged("Description_Visible")
            NonWorkingTimeDayVm.RaisePropertyChanged("TimeSpan_Visible")
            NonworkingDate = NonworkingDate.AddDays(1)
        Loop
    End Sub

    Private Function FindDay(NonWorkingDate As Date) As DayViewModel
        ' Converts the month into a 0-based offset from the start month, wrapping past December.
        ' With a start month of 9, a February date gives 2 - 9 = -7, plus 12 = 5, which is the
        ' sixth month list.
        Dim Month As Integer = NonWorkingDate.Month - XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth
        If Month < 0 Then
            Month += 12
        End If
        ' Requires the grid for AcademicYearNo to be in YearList already. Only the month is used
        ' to pick the list, and the date's year is not checked.
        Dim ThisMonth As MonthViewModel = YearList.Item(AcademicYearNo).MonthList.Item(Month)
        Dim YearStartDate As Date = New Date(AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
        Dim FirstDayofMonth As Date = YearStartDate.AddMonths(Month)
        Dim DayOfWeek As DayOfWeek = FirstDayofMonth.DayOfWeek
        If DayOfWeek = 0 Then
            DayOfWeek = 7
        End If
        ' DayIndex is the 1-based cell position in the 42-cell grid, with the weekday remapped to
        ' Monday 1 to Sunday 7 as in LoadDates. For a month starting on a Wednesday (3), the 15th
        ' gives 3 + 15 - 1 = 17, so Week = 16 \ 7 = 2 and Day = 17 - 14 - 1 = 2: the third row,
        ' Wednesday column.
        Dim DayIndex As Integer = DayOfWeek + NonWorkingDate.Day - 1
        Dim Week As Integer = (DayIndex - 1) \ 7
        Dim Day As Integer = DayIndex - (Week * 7) - 1
        Return ThisMonth.WeekList.Item(Week).DayList.Item(Day)
    End Function

    Public Sub DisplayEditView(NonWorkingTimeViewModel As NonWorkingTimeViewModel, DayViewModel As DayViewModel, AfternoonSelected As Boolean)
        ' This collection is passed as both parent and owning collection, together with the
        ' clicked day, which half was clicked, and the AcademicYear key.
        Dim ThisNonWorkingTimeEditViewModel As NonWorkingTimeEditViewModel = New NonWorkingTimeEditViewModel(RootViewModel, Me, Me, NonWorkingTimeViewModel, DayViewModel, AfternoonSelected, AcademicYear)
        ' The view is resolved by the name "ucNonWorkingTimeEdit" through the IViewLoader
        ' registered with the Bootstrapper.
        Dim ThisViewLoader As IViewLoader = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader)
        Dim ThisEditView As Object = ThisViewLoader.GetDialogView("ucNonWorkingTimeEdit", ThisNonWorkingTimeEditViewModel)

        Dim ThisFlyinPanel = New DisplayPanelViewModel With {
            .View = ThisEditView,
            .ViewModel = ThisNonWorkingTimeEditViewModel
        }

        ThisNonWorkingTimeEditViewModel.CloseAction = Sub()
                                                          DisplayContainerViewModel.FlyinPanelShow = False
                                                      End Sub

        ' The returned save task is not awaited, so SaveAction returns before the save finishes.
        ThisNonWorkingTimeEditViewModel.SaveAction = Sub()
                                                         ThisNonWorkingTimeEditViewModel.ProcessDataSaveAsync()
                                                     End Sub


        ' The panel is shown and the toolbar refreshed only after both actions are set, so the
        ' toolbar sees an edit model that is ready.
        DisplayContainerViewModel.FlyinPanel = ThisFlyinPanel
        DisplayContainerViewModel.FlyinPanelShow = True
        ThisNonWorkingTimeEditViewModel.RefreshToolBar()
    End Sub

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' Adds nothing to the base data load and returns its reply unchanged.
        Return Await MyBase.InitialiseDataloadAsync()
    End Function
End Class

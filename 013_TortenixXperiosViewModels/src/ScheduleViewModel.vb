' Loads schedule data for the view layer. A shared routine fills the application-wide bank holiday
' list once, and an instance routine gathers a contact's or service type's non-working time for
' one academic year, using in-memory contact data where it can and the server otherwise. Both
' report failure through the reply context's error rather than by throwing. The file also declares
' two change-notifying classes holding string identifiers for schedule resources and their
' calendars.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ScheduleViewModel

    ''' <summary>
    ''' What the schedule shows of the diary entry it is for (DiaryViewModel.ScheduleViewModel).
    ''' </summary>
    Public Property ScheduleDisplayPropertiesWrapper As ScheduleDisplayProperties

    ''' <summary>
    ''' Set where the schedule's sessions follow the alternate timetable rather than the usual one.
    ''' </summary>
    Public Property PreferAlternateTimeTable As Boolean

    ''' <summary>
    ''' What a new activity's own schedule records (ActivityPlanYearViewModel.DiariseNewActivityAsync):
    ''' its plan and plan year, whether it is published and whether its venue's timetable sets it,
    ''' and the plan year's schedule it was copied from.
    ''' </summary>
    Public Property IsPublished As Boolean
    Public Property ActivityPlanGuid As Guid
    Public Property ActivityPlanYearGuid As Guid
    Public Property VenueControlsSchedule As Boolean
    Public Property ScheduleModel As ScheduleViewModel

    ''' <summary>
    ''' A copy of this schedule; DisplayProperties, when given, are the copy's own.
    ''' </summary>
    Public Function Clone(DisplayProperties As ScheduleDisplayProperties) As ScheduleViewModel
        ' MemberwiseClone makes a shallow copy, so ScheduleModel and, when no DisplayProperties
        ' are passed, the display properties object are shared with the original rather than
        ' duplicated.
        Dim Copy = CType(MemberwiseClone(), ScheduleViewModel)
        If DisplayProperties IsNot Nothing Then Copy.ScheduleDisplayPropertiesWrapper = DisplayProperties
        Return Copy
    End Function

    Public Shared Async Function LoadBankHolidaysAsync() As Task(Of ServerReplyContext)

        ' The shared list works as a cache: once it holds any entry, later calls skip all loading
        ' and just return a new reply.
        If XperiosViewModel.BankHolidayModelList.Count = 0 Then
            'No bank holidays locked down yet - Load Data

            Using BankHolidayProxy As New BankHolidayProxy
                Dim ListBankHolidayReply = Await BankHolidayProxy.BankHolidayLookupAsync("")

                ' Returning here happens before anything is added, so the list stays empty and the
                ' next call tries the server again.
                If Not ListBankHolidayReply.Success Then
                    Dim ServerReply As New ServerReplyContext
                    ServerReply.SetError(ListBankHolidayReply.ErrorContext, "")
                    Return ServerReply
                End If

                ' Server holidays are kept only when their date lies within AcademicYearStart to
                ' AcademicYearEnd inclusive, and each keeps its server ID.
                For Each BH As LKBankHolidayModel In ListBankHolidayReply.ModelList.Where(Function(x) x.HolidayDate >= XperiosViewModel.AcademicYearStart AndAlso x.HolidayDate <= XperiosViewModel.AcademicYearEnd)
                    XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = BH.ID, .HolidayDate = BH.HolidayDate})
                Next
            End Using

            ' Dates computed by DiaryManager for the configured education system are added for
            ' each year from 2021 to 2025, each with a new Guid. They are not limited to the
            ' academic year range and are not matched against the server entries, so the same date
            ' can appear more than once.
            For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), 2021)
                XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
            Next
            For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), 2022)
                XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
            Next
            For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), 2023)
                XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
            Next
            For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), 2024)
                XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
            Next
            For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), 2025)
                XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
            Next
            ' Computed years continue from 2026 up to the year of AcademicYearEnd. For example, an
            ' end of 31 Aug 2027 adds 2026 and 2027. An end year before 2026 adds nothing here.
            For BankHolidayYear As Integer = 2026 To XperiosViewModel.AcademicYearEnd.Year
                For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), BankHolidayYear)
                    XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
                Next
            Next
        End If

        ' The same kind of reply is returned whether the list was just loaded or was already
        ' filled.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The result holds entries whose FromDate falls in the year starting at AcademicYearStart,
    ''' optionally only approved ones. For example, a start of 1 Sep 2024 keeps FromDate from 1 Sep
    ''' 2024 up to but not including 1 Sep 2025. Only FromDate is tested, so an entry from 30 Aug to
    ''' 5 Sep 2024 is left out.
    ''' </summary>
    Public Async Function GetNonWorkingTimeAsync(ControllingContactViewModel As ContactViewModel, ContactID As Guid?, ServiceType As Guid?, AcademicYearStart As Date, OnlyApproved As Boolean) As Task(Of ServerObjectListReplyContext(Of NonWorkingTimeModel))
        Dim ServerReply As New ServerObjectListReplyContext(Of NonWorkingTimeModel)

        ' At least one of the three sources is needed to choose a data path.
        If ContactID Is Nothing AndAlso ControllingContactViewModel Is Nothing AndAlso ServiceType Is Nothing Then
            ServerReply.SetError("", "GetNonWorkingTimeAsync requires either a ContactID, a ContactViewModel or a Service Type", "")
            Return ServerReply
        End If

        ' The in-memory path is used only when a contact view model is given without a service
        ' type, and ContactID is either absent or equal to that contact's ID. A differing
        ' ContactID falls through to the server lookup by ContactID.
        If ControllingContactViewModel IsNot Nothing AndAlso ServiceType Is Nothing Then
            If ContactID IsNot Nothing AndAlso Not (ContactID = ControllingContactViewModel.ContactID) Then
            Else
                ' Reads VmFilteredList, so any filter already set on the collection narrows the
                ' result as well.
                For Each NonWorkingTimeViewModel In ControllingContactViewModel.NonWorkingTimeViewModelCollection.VmFilteredList.Where(Function(x) x.FromDate >= AcademicYearStart AndAlso x.FromDate < AcademicYearStart.AddYears(1) AndAlso If(OnlyApproved = True, x.Approved, True))

                    ' Each view model is copied field by field into a new model, so the reply does
                    ' not hand out the collection's view models.
                    Dim NonWorkingTimeModel As New NonWorkingTimeModel With {
                        .Approved = NonWorkingTimeViewModel.Approved,
                        .Archive = NonWorkingTimeViewModel.Archive,
                        .ContactID = NonWorkingTimeViewModel.ContactID,
                        .Description = NonWorkingTimeViewModel.Description,
                        .FromDate = NonWorkingTimeViewModel.FromDate,
                        .LeaveType = NonWorkingTimeViewModel.LeaveType,
                        .NonWorkingTime = NonWorkingTimeViewModel.NonWorkingTime,
                        .ServiceType = NonWorkingTimeViewModel.ServiceType,
                        .ToDate = NonWorkingTimeViewModel.ToDate
                    }
                    ServerReply.ObjectList.Add(NonWorkingTimeModel)
                Next
                Return ServerReply
            End If
        End If

        Using NonWorkingTimeProxy As New NonWorkingTimeProxy
            Dim NonWorkingTimeLookupReply As ServerLKModelListReplyContext(Of LKNonWorkingTimeModel)
            ' ContactID takes priority over ServiceType. The earlier checks ensure that
            ' ServiceType has a value whenever ContactID is Nothing at this point.
            If ContactID IsNot Nothing Then
                NonWorkingTimeLookupReply = Await NonWorkingTimeProxy.NonWorkingTimeLookupByContactIDAsync(ContactID.Value)
            Else
                NonWorkingTimeLookupReply = Await NonWorkingTimeProxy.NonWorkingTimeLookupByServiceTypeAsync(ServiceType.Value)
            End If

            If Not NonWorkingTimeLookupReply.Success Then
                ' The error is tagged with this method name before it is copied into the reply.
                NonWorkingTimeLookupReply.ErrorContext.MethodName = "ProcessAcademicYearDetailsChanged/GetNonWorkingTime"
                ServerReply.SetError(NonWorkingTimeLookupReply.ErrorContext, "")
                Return ServerReply
            End If

            ' Applies the same one-year window and approval filter as the in-memory path.
            For Each LKNonWorkingTimeModel In NonWorkingTimeLookupReply.ModelList.Where(Function(x) x.FromDate >= AcademicYearStart AndAlso x.FromDate < AcademicYearStart.AddYears(1) AndAlso If(OnlyApproved = True, x.Approved, True))

                Dim NonWorkingTimeModel As New NonWorkingTimeModel With {
                    .Approved = LKNonWorkingTimeModel.Approved,
                    .Archive = LKNonWorkingTimeModel.Archive,
                    .ContactID = LKNonWorkingTimeModel.ContactID,
                    .Description = LKNonWorkingTimeModel.Description,
                    .FromDate = LKNonWorkingTimeModel.FromDate,
                    .LeaveType = LKNonWorkingTimeModel.LeaveType,
                    .NonWorkingTime = LKNonWorkingTimeModel.NonWorkingTime,
                    .ServiceType = LKNonWorkingTimeModel.ServiceType,
                    .ToDate = LKNonWorkingTimeModel.ToDate
                }
                ServerReply.ObjectList.Add(NonWorkingTimeModel)
            Next
        End Using

        Return ServerReply
    End Function


End Class

''' <summary>
''' A resource with string Id, Name and Calendar properties, each raising a change notification.
''' </summary>
Public Class ScheduleResource
    Inherits BaseViewModel

    Public Property Id As String
        Get
            Return m_Id
        End Get
        Set(value As String)
            ' PropertyChanged is raised only when ChangePropertyValue reports that the stored
            ' value actually changed, so setting the same value again fires no notification. The
            ' other setters follow the same pattern.
            If ChangePropertyValue(m_Id, value, "") Then RaisePropertyChanged("Id")
        End Set
    End Property
    Dim m_Id As String

    Public Property Name As String
        Get
            Return m_Name
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Name, value, "") Then RaisePropertyChanged("Name")
        End Set
    End Property
    Dim m_Name As String

    Public Property Calendar As String
        Get
            Return m_Calendar
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Calendar, value, "") Then RaisePropertyChanged("Calendar")
        End Set
    End Property
    Dim m_Calendar As String
End Class

''' <summary>
''' Holds a string Id and the Id of its owning resource, each with the same change-only
''' notification.
''' </summary>
Public Class ScheduleResourceCalendar
    Inherits BaseViewModel

    Public Property Id As String
        Get
            Return m_Id
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Id, value, "") Then RaisePropertyChanged("Id")
        End Set
    End Property
    Dim m_Id As String

    Public Property OwningResourceId As String
        Get
            Return m_OwningResourceId
        End Get
        Set(value As String)
            If ChangePropertyValue(m_OwningResourceId, value, "") Then RaisePropertyChanged("OwningResourceId")
        End Set
    End Property
    Dim m_OwningResourceId As String

End Class

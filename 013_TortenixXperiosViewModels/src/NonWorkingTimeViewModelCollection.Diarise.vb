Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

' The non-working time a diarised change or a new activity keeps its sessions out of (ActivityPlanYearViewModel.DiariseEntryChangedAsync, DiariseNewActivityAsync).
Partial Public Class NonWorkingTimeViewModelCollection

    ''' <summary>
    ''' The blocks of the plan year's academic year that end on or after FromDate.
    ''' </summary>
    Public Function GetYearNonWorkingTimeList(ActivityPlanYearViewModel As ActivityPlanYearViewModel, FromDate As Date) As List(Of NonWorkingTimeModel)
        Return ToModelList(VmList.Where(Function(x) x.Archive = False AndAlso x.AcademicYear = ActivityPlanYearViewModel.AcademicYear AndAlso x.ToDate >= FromDate))
    End Function

    ''' <summary>
    ''' The venue's whole-day blocks that take in a day of that weekday.
    ''' </summary>
    Public Function GetVenueNonWorkingTimeListForDay(VenueID As Guid?, Day As DayOfWeek) As List(Of NonWorkingTimeModel)
        Return ToModelList(VmList.Where(Function(x) IsVenueBlockOnDay(x, VenueID, Day) AndAlso Not IsPartDay(x)))
    End Function

    ''' <summary>
    ''' The venue's part-day blocks (a fixture, an event in the hall) on that weekday.
    ''' </summary>
    Public Function GetVenueSubNonWorkingTimeListForDay(VenueID As Guid?, Day As DayOfWeek) As List(Of NonWorkingTimeModel)
        Return ToModelList(VmList.Where(Function(x) IsVenueBlockOnDay(x, VenueID, Day) AndAlso IsPartDay(x)))
    End Function

    Private Shared Function IsPartDay(Block As NonWorkingTimeViewModel) As Boolean
        Return Block.FromDate.Date = Block.ToDate.Date AndAlso Block.ToDate > Block.FromDate
    End Function

    Private Shared Function IsVenueBlockOnDay(Block As NonWorkingTimeViewModel, VenueID As Guid?, Day As DayOfWeek) As Boolean
        If Block.Archive OrElse VenueID Is Nothing OrElse Not Nullable.Equals(Block.ContactID, VenueID) Then Return False
        Dim Days = Math.Min(7, CInt((Block.ToDate.Date - Block.FromDate.Date).TotalDays) + 1)
        Return Enumerable.Range(0, Math.Max(1, Days)).Any(Function(i) Block.FromDate.Date.AddDays(i).DayOfWeek = Day)
    End Function

    ''' <summary>
    ''' The blocks of the plan year's academic year as the server holds them (approved ones only
    ''' where OnlyApproved), archived ones left out.
    ''' </summary>
    Public Async Function GetNonWorkingTimeItemsByYearAsync(ActivityPlanYearViewModel As ActivityPlanYearViewModel, OnlyApproved As Boolean) As Task(Of ServerObjectListReplyContext(Of NonWorkingTimeModel))
        Dim ReplyContext As New ServerObjectListReplyContext(Of NonWorkingTimeModel)
        Using Proxy As New NonWorkingTimeProxy
            Dim Found = Await Proxy.GetNonWorkingTimeModelListByAcademicYearAsync(ActivityPlanYearViewModel.AcademicYear)
            If Not Found.Success Then
                ReplyContext.SetError(Found.ErrorContext, "")
                Return ReplyContext
            End If
            ReplyContext.ObjectList.AddRange(Found.ModelList.Where(Function(x) x.Archive = False AndAlso (x.Approved OrElse Not OnlyApproved)))
        End Using
        Return ReplyContext
    End Function

    Friend Shared Function ToModelList(Blocks As IEnumerable(Of NonWorkingTimeViewModel)) As List(Of NonWorkingTimeModel)
        Return Blocks.Select(Function(x) New NonWorkingTimeModel With {.NonWorkingTime = x.NonWorkingTime, .ContactID = x.ContactID, .ServiceType = x.ServiceType, .AcademicYear = x.AcademicYear,
                                                                      .FromDate = x.FromDate, .ToDate = x.ToDate, .LeaveType = x.LeaveType, .Description = x.Description, .Approved = x.Approved, .Archive = x.Archive}).ToList
    End Function

End Class

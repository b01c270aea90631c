' Loads diary data month by month for the selected time range and fills this collection with
' activity plans looked up by centre. The four diary loaders share one loop: they walk from the
' month of SelectedTimeRange.StartDateRange up to SelectedTimeRange.EndDateTime and ask
' DiaryViewModelCollection for each month's data, keyed by ScheduleOwnerID. Only after every month
' succeeds do they switch on the diary display flags. The centre lookup fetches models through
' ActivityPlanProxy and builds one view model per model, optionally clearing VmList first.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup, IActivityClientViewModel, IExcelViewModel

#Region "Diary Methods"

#Region "Venue Diary"

    ''' <summary>
    ''' Requests each month's venue diary in turn, awaiting one month before asking for the next, so
    ''' loads happen in calendar order.
    ''' </summary>
    Public Async Function LoadVenueDiaryForDateRangeAsync() As Task(Of ServerReplyContext)

        Dim CurrentYear As Integer = SelectedTimeRange.StartDateRange.Year
        Dim CurrentMonth As Integer = SelectedTimeRange.StartDateRange.Month
        ' Each pass tests the first day of the current month, so a partly covered month still
        ' loads. For example, a start in month 11 of year Y and an end in month 2 of Y+1 loads 11,
        ' 12, 1 and 2, then stops at month 3. If the end falls before the start month, nothing
        ' loads but the flags below are still set.
        Do Until New Date(CurrentYear, CurrentMonth, 1) > SelectedTimeRange.EndDateTime
            Dim DiaryYearMonthLoad = Await DiaryViewModelCollection.GetDiaryByVenueYearMonthLookupAsync(ScheduleOwnerID, CurrentYear, CurrentMonth)
            ' The first failing month stops the walk and its reply is returned. Months already
            ' loaded are not undone, and the display flags stay as they were.
            If Not DiaryYearMonthLoad.Success Then
                DisplayErrorMessage("LoadAsync Diary", DiaryYearMonthLoad.ErrorContext, True, Nothing)
                Return DiaryYearMonthLoad
            Else
                CurrentMonth += 1
                ' Rolls month 13 over to month 1 of the next year, so New Date never gets an
                ' invalid month.
                If CurrentMonth > 12 Then
                    CurrentMonth = 1
                    CurrentYear += 1
                End If
            End If
        Loop

        '' show all diary in range
        Me.DiaryViewModelCollection.DisplayDiaryView = True
        ' Reached only when every month in the range loaded without error.
        Me.DiaryViewModelCollection.DiaryItemsLoaded = True

        ' On success a fresh ServerReplyContext is returned rather than the last month's reply.
        Return New ServerReplyContext


    End Function

#End Region

#Region "Teacher Diary"

    ''' <summary>
    ''' Same month walk as the venue loader, but each month comes from the teacher lookup keyed by
    ''' ScheduleOwnerID.
    ''' </summary>
    Public Async Function LoadTeacherDiaryForDateRangeAsync() As Task(Of ServerReplyContext)

        Dim CurrentYear As Integer = SelectedTimeRange.StartDateRange.Year
        Dim CurrentMonth As Integer = SelectedTimeRange.StartDateRange.Month
        Do Until New Date(CurrentYear, CurrentMonth, 1) > SelectedTimeRange.EndDateTime
            Dim DiaryYearMonthLoad = Await DiaryViewModelCollection.GetDiaryByTeacherYearMonthLookupAsync(ScheduleOwnerID, CurrentYear, CurrentMonth)
            If Not DiaryYearMonthLoad.Success Then
                DisplayErrorMessage("LoadAsync Diary", DiaryYearMonthLoad.ErrorContext, True, Nothing)
                Return DiaryYearMonthLoad
            Else
                CurrentMonth += 1
                If CurrentMonth > 12 Then
                    CurrentMonth = 1
                    CurrentYear += 1
                End If
            End If
        Loop

        '' show all diary in range
        Me.DiaryViewModelCollection.DisplayDiaryView = True
        Me.DiaryViewModelCollection.DiaryItemsLoaded = True

        Return New ServerReplyContext


    End Function

#End Region

#Region "Group Diary"

    ''' <summary>
    ''' Same month walk as the venue loader, but each month comes from the group lookup keyed by
    ''' ScheduleOwnerID.
    ''' </summary>
    Public Async Function LoadGroupDiaryForDateRangeAsync() As Task(Of ServerReplyContext)

        Dim CurrentYear As Integer = SelectedTimeRange.StartDateRange.Year
        Dim CurrentMonth As Integer = SelectedTimeRange.StartDateRange.Month
        Do Until New Date(CurrentYear, CurrentMonth, 1) > SelectedTimeRange.EndDateTime
            Dim DiaryYearMonthLoad = Await DiaryViewModelCollection.GetDiaryByGroupYearMonthLookupAsync(ScheduleOwnerID, CurrentYear, CurrentMonth)
            If Not DiaryYearMonthLoad.Success Then
                DisplayErrorMessage("LoadAsync Diary", DiaryYearMonthLoad.ErrorContext, True, Nothing)
                Return DiaryYearMonthLoad
            Else
                CurrentMonth += 1
                If CurrentMonth > 12 Then
                    CurrentMonth = 1
                    CurrentYear += 1
                End If
            End If
        Loop

        '' show all diary in range
        Me.DiaryViewModelCollection.DisplayDiaryView = True
        Me.DiaryViewModelCollection.DiaryItemsLoaded = True

        Return New ServerReplyContext


    End Function

#End Region

#Region "Event Diary"

    ''' <summary>
    ''' Same month walk as the venue loader, but each month comes from the event lookup keyed by
    ''' ScheduleOwnerID.
    ''' </summary>
    Public Async Function LoadEventDiaryForDateRangeAsync() As Task(Of ServerReplyContext)

        Dim CurrentYear As Integer = SelectedTimeRange.StartDateRange.Year
        Dim CurrentMonth As Integer = SelectedTimeRange.StartDateRange.Month
        Do Until New Date(CurrentYear, CurrentMonth, 1) > SelectedTimeRange.EndDateTime
            Dim DiaryYearMonthLoad = Await DiaryViewModelCollection.GetDiaryByEventIDYearMonthLookupAsync(ScheduleOwnerID, CurrentYear, CurrentMonth)
            If Not DiaryYearMonthLoad.Success Then
                DisplayErrorMessage("LoadAsync Diary", DiaryYearMonthLoad.ErrorContext, True, Nothing)
                Return DiaryYearMonthLoad
            Else
                CurrentMonth += 1
                If CurrentMonth > 12 Then
                    CurrentMonth = 1
                    CurrentYear += 1
                End If
            End If
        Loop

        '' show all diary in range
        Me.DiaryViewModelCollection.DisplayDiaryView = True
        Me.DiaryViewModelCollection.DiaryItemsLoaded = True

        Return New ServerReplyContext


    End Function

#End Region

#End Region

#Region "Lookup Methods"

#Region "Centre"

    ''' <summary>
    ''' Pass ClearList as False to merge one centre's plans into what is already listed.
    ''' </summary>
    Public Async Function GetLookupByCentreIDAsync(CentreID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server call, so it stays empty when the lookup fails.
        If ClearList Then VmList.Clear()

        Using Proxy As New ActivityPlanProxy(UseMaster, False)
            Dim LookupQuery = Await Proxy.ActivityPlanLookupByCentreIDAsync(CentreID)
            If LookupQuery.Success Then
                For Each MD In LookupQuery.ModelList
                    ' When appending, models whose ActivityPlan is already listed are
                    ' skipped. After a clear, the check is bypassed.
                    If ClearList OrElse Not VmList.Any(Function(X) X.ActivityPlan = MD.ActivityPlan) Then
                        ' Each model is wrapped in an LKActivityPlanViewModel, given this
                        ' collection as its owner, and initialised before the next model is
                        ' handled.
                        Await New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel() With {.LKActivityPlanModel = MD}, False).InitialiseDataloadAsync()
                    End If
                Next
                Return New ServerReplyContext

            Else
                ' On failure no view models are created and the proxy's error is passed back to
                ' the caller.
                Return LookupQuery.ToServerReplyContext()
            End If
        End Using

    End Function

#End Region

#End Region

End Class

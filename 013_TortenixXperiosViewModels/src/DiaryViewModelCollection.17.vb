Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Class DiaryViewModelCollection.
''' </summary>
''' <seealso cref="Tortenix.Xperios.ViewModels.ListBaseViewModelCollection{Tortenix.Xperios.ViewModels.DiaryViewModel}" />
Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)

#Region " Event Handlers "
    ''' <summary>
    ''' Raises the event when <see cref="CurrentListViewModel"/> has changed.
    ''' </summary>
    ''' <param name="Value">The new value.</param>
    ''' <returns>
    ''' A <see cref="Task" /> .
    ''' </returns>
    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As DiaryViewModel) As Task(Of Boolean)

        If Value IsNot Nothing Then

            'DONE: Set viewmode for ActivityPlanViewModel even on AllowEdit False
            If Value.ActivityPlanViewModel IsNot Nothing Then Value.ActivityPlanViewModel.ScheduleMode = ActivityPlanViewModel.ScheduleModeEnum.ViewMode

            'DONE: Begin modification to add Teacher pay claim flag to the calendar which on edit of that particular lesson shows whether
            '      Teacher did claim pay or not for that session. This is an info flag only, the actual pay claim is handled at the LessonBatch
            '      view (which is really a viewmodel which allows to manage multiple Lessons (diary events) for a pupil, allowing batch edits.
            AllowEdit = False
            ' AllowEdit is set on the collection, so the selected entry is told to re-read
            ' both edit flags.
            Value.RaisePropertyChanged("AllowEdit")
            Value.RaisePropertyChanged("AllowFullEdit")

            Select Case (Value.ContactCategory)
                Case 32 '--- TUTOR CATEGORY
                    ' Pay-claim flags load only when shown and only once per diary view-model.
                    If (Value.ShowPayClaim = True) AndAlso (Value.TeacherPayClaimLoaded = False) Then
                        Await Value.LoadTeacherPayClaimAsync()
                    End If

                ' For these categories the flags belong to each child teacher diary, not to
                ' the selected entry.
                Case 8, 16 '-- PUPIL CATEGORY & TEACHERS_MANAGER CATEGORY
                    '-- PARENT GUARDIAN (8) JUNIOR ADULTS (16)
                    For Each lChildDiaryVM In Value.AvailableChildTeacherDiaryViewModelList
                        If (lChildDiaryVM.ShowPayClaim = True) AndAlso (lChildDiaryVM.TeacherPayClaimLoaded = False) Then
                            Await lChildDiaryVM.LoadTeacherPayClaimAsync()
                        End If
                    Next
            End Select

            ' Edit preparation runs only in pupil edit mode, after the pay-claim flags are
            ' loaded.
            If (DisplayMode = DisplayModeEnum.PupilEdit) Then

                'DONE: JR0000001: fix possible controller tool setup
                'DONE: JR00000002: pass pupil contact model to get the complete controller list from all accessible tabs
                Await PrepareForEditAsync(Value)

            End If
        End If

        ' This runs even when Value is Nothing, so the view clears its content.
        RaisePropertyChanged("CurrentDiaryContent")
        Me.ToolbarCoordinator.RefreshToolbarInline()

        ' The base handler runs last, after the flags and edit setup are complete.
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)

    End Function
#End Region

    ''' <summary>
    ''' Gets the diary by venue year month lookup asynchronous.
    ''' </summary>
    ''' <param name="VenueID">The venue identifier.</param>
    ''' <param name="Year">The year.</param>
    ''' <param name="Month">The month.</param>
    ''' <returns>Task&lt;ServerReplyContext&gt;.</returns>
    Public Async Function GetDiaryByVenueYearMonthLookupAsync(ByVal VenueID As Guid, ByVal Year As Integer, ByVal Month As Integer) As Task(Of ServerReplyContext)
        Dim lResult As New ServerReplyContext

        'DONE: CAL0000000007: Check if we already have loaded records of this owner for the selected month (year + month)
        'DONE: CAL0000000007: this will maybe work with any request for a timeframe to avoid multiple loadings of the same month
        If MonthsLoaded.Contains(String.Concat(VenueID.ToString, CStr(Year), CStr(Month))) Then
            '-- NOTHING TO DO: ALREADY LOADED
        Else
            Dim lLoadLookupsResult = Await LoadLookupsAsync()
            Dim lLoadResult = Await New DiaryProxy().DiaryLookupByOwnerYearMonthAsync(VenueID, Year, Month)

            ' An error is shown and returned as the reply, and nothing from this load is
            ' added.
            If Not lLoadResult.Success Then
                DisplayErrorMessage("Get Diary", lLoadResult.ErrorContext)
                lResult.SetError(lLoadResult.ErrorContext, "")
                Return lResult
            End If

            'DONE: the diary model list also contains other diaries which needs to be filtered, we only add Pupil diaries here
            Dim lPupilDiaryList As List(Of LKDiaryModel) = lLoadResult.ModelList.Where(Function(x) x.ContactCategory = 16 OrElse x.ContactCategory = 8).OrderBy(Function(x) x.StartDateTime).ToList

            For Each mDiaryModel In lPupilDiaryList
                ' Entries whose DiaryID is already in VmList are skipped, so loading a month
                ' twice or overlapping lookups never duplicate a diary.
                Dim lDiaryVM = VmList.Where(Function(x) x.DiaryID = mDiaryModel.DiaryID).FirstOrDefault

                If lDiaryVM Is Nothing Then
                    Dim lLKDiaryVM As New LKDiaryViewModel With {.LKDiaryModel = mDiaryModel}
                    Dim lNewDiaryVM = New DiaryViewModel(Me, True, Nothing, lLKDiaryVM, False) With {.OwningCalendarId = "cal1"}
                    lNewDiaryVM.OwningResourceId = lNewDiaryVM.Owner.ToString.ToUpper
                End If
            Next

            ' The month is marked only after a successful load. On failure the method returns
            ' early, so the next call tries again.
            MonthsLoaded.Add(String.Concat(VenueID.ToString, CStr(Year), CStr(Month)))
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Gets the diary by teacher year month lookup asynchronous.
    ''' </summary>
    ''' <param name="TeacherID">The teacher identifier.</param>
    ''' <param name="Year">The year.</param>
    ''' <param name="Month">The month.</param>
    ''' <returns>Task&lt;ServerReplyContext&gt;.</returns>
    Public Async Function GetDiaryByTeacherYearMonthLookupAsync(ByVal TeacherID As Guid, ByVal Year As Integer, ByVal Month As Integer) As Task(Of ServerReplyContext)
        Dim lResult As New ServerReplyContext

        'DONE: CAL0000000007: Check if we already have loaded records of this owner for the selected month (year + month)
        'DONE: CAL0000000007: this will maybe work with any request for a timeframe to avoid multiple loadings of the same month
        If MonthsLoaded.Contains(TeacherID.ToString & Year & Month) Then
            '-- NOTHING TO DO: ALREADY LOADED
        Else
            Dim lLoadLookupsResult = Await LoadLookupsAsync()
            Dim lLoadResult = Await New DiaryProxy().DiaryLookupByOwnerYearMonthAsync(TeacherID, Year, Month)

            If Not lLoadResult.Success Then
                DisplayErrorMessage("Get Diary", lLoadResult.ErrorContext)
                lResult.SetError(lLoadResult.ErrorContext, "")
                Return lResult
            End If
            For Each mDiaryModel In lLoadResult.ModelList.OrderBy(Function(x) x.StartDateTime)
                Dim lDiaryVM = VmList.Where(Function(x) x.DiaryID = mDiaryModel.DiaryID).FirstOrDefault

                If lDiaryVM Is Nothing Then
                    Dim lLKDiaryVM As New LKDiaryViewModel With {.LKDiaryModel = mDiaryModel}
                    Dim lNewDiaryVM = New DiaryViewModel(Me, True, Nothing, lLKDiaryVM, False) With {.OwningCalendarId = "cal1"}
                    lNewDiaryVM.OwningResourceId = lNewDiaryVM.Owner.ToString.ToUpper
                End If
            Next

            ' The month is marked only after a successful load. On failure the method returns
            ' early, so the next call tries again.
            MonthsLoaded.Add(TeacherID.ToString & Year & Month)
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Gets the diary of the group for the year and month, as the teacher lookup does.
    ''' </summary>
    Public Async Function GetDiaryByGroupYearMonthLookupAsync(ByVal GroupID As Guid, ByVal Year As Integer, ByVal Month As Integer) As Task(Of ServerReplyContext)
        Dim lResult As New ServerReplyContext

        If MonthsLoaded.Contains(GroupID.ToString & Year & Month) Then
            '-- NOTHING TO DO: ALREADY LOADED
        Else
            Dim lLoadLookupsResult = Await LoadLookupsAsync()
            Dim lLoadResult = Await New DiaryProxy().DiaryLookupByGroupIDYearMonthAsync(GroupID, Year, Month)

            If Not lLoadResult.Success Then
                DisplayErrorMessage("Get Diary", lLoadResult.ErrorContext)
                lResult.SetError(lLoadResult.ErrorContext, "")
                Return lResult
            End If
            For Each mDiaryModel In lLoadResult.ModelList.OrderBy(Function(x) x.StartDateTime)
                Dim lDiaryVM = VmList.Where(Function(x) x.DiaryID = mDiaryModel.DiaryID).FirstOrDefault

                If lDiaryVM Is Nothing Then
                    Dim lLKDiaryVM As New LKDiaryViewModel With {.LKDiaryModel = mDiaryModel}
                    Dim lNewDiaryVM = New DiaryViewModel(Me, True, Nothing, lLKDiaryVM, False) With {.OwningCalendarId = "cal1"}
                    lNewDiaryVM.OwningResourceId = lNewDiaryVM.Owner.ToString.ToUpper
                End If
            Next

            MonthsLoaded.Add(GroupID.ToString & Year & Month)
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Gets the diary of the event for the year and month, as the teacher lookup does.
    ''' </summary>
    Public Async Function GetDiaryByEventIDYearMonthLookupAsync(ByVal EventID As Guid, ByVal Year As Integer, ByVal Month As Integer) As Task(Of ServerReplyContext)
        Dim lResult As New ServerReplyContext

        If MonthsLoaded.Contains(EventID.ToString & Year & Month) Then
            '-- NOTHING TO DO: ALREADY LOADED
        Else
            Dim lLoadLookupsResult = Await LoadLookupsAsync()
            Dim lLoadResult = Await New DiaryProxy().DiaryLookupByEventIDYearMonthAsync(EventID, Year, Month)

            If Not lLoadResult.Success Then
                DisplayErrorMessage("Get Diary", lLoadResult.ErrorContext)
                lResult.SetError(lLoadResult.ErrorContext, "")
                Return lResult
            End If
            For Each mDiaryModel In lLoadResult.ModelList.OrderBy(Function(x) x.StartDateTime)
                Dim lDiaryVM = VmList.Where(Function(x) x.DiaryID = mDiaryModel.DiaryID).FirstOrDefault

                If lDiaryVM Is Nothing Then
                    Dim lLKDiaryVM As New LKDiaryViewModel With {.LKDiaryModel = mDiaryModel}
                    Dim lNewDiaryVM = New DiaryViewModel(Me, True, Nothing, lLKDiaryVM, False) With {.OwningCalendarId = "cal1"}
                    lNewDiaryVM.OwningResourceId = lNewDiaryVM.Owner.ToString.ToUpper
                End If
            Next

            MonthsLoaded.Add(EventID.ToString & Year & Month)
        End If
        Return lResult
    End Function

End Class

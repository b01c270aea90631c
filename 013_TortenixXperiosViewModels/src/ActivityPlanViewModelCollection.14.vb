' Loads tuition waiting-list data and activity-plan lookups for this collection. The waiting-list
' loader fills the pupil-activity collection's lookups, then fetches waiting applicants either by
' teacher or by venue contact, depending on the schedule owner type. The WaitingListLoaded flag
' makes later calls return at once after one successful load. The exam-session lookup either
' rebuilds the list or merges into it, and builds a view model for each plan the server returns.
Imports Tortenix.Xperios.ListPackage
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Utils
Imports Tortenix.Xperios.ViewModels.PAS.Reports
Imports SkiaSharp


Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup, IActivityClientViewModel, IExcelViewModel

    ''' <summary>
    ''' Repeat calls return a fresh reply with no server traffic once the flag is set. The flag is
    ''' only set after a successful fetch, so a failed load is retried in full on the next call.
    ''' </summary>
    Private Async Function LoadWaitingListLookupAsync() As Task(Of ServerReplyContext)
        If Me.WaitingListLoaded Then Return New ServerReplyContext

        Dim lookupsloaded = Await Me.PupilActivityViewModelCollection.LoadLookupsAsync()

        ' Each list lookup is awaited before the next one starts, so they load one at a time and
        ' never run in parallel.
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ActivityRate)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ServiceType)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYear)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYearTerm)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Bursary)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.LeaveReason)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.LedgerCode)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Remission)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Subsidy)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Subject)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.User)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.VATCode)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Activity)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Teacher)

        Dim ServerReply As ServerReplyContext

        ' Only the Teacher owner type queries by ID alone. Every other owner type goes to the
        ' venue-contact query, which also takes the owner name.
        If Me.ScheduleOwnerType = Models.XperiosEnums.ScheduleOwnerTypeEnum.Teacher Then
            ServerReply = Await Me.PupilActivityViewModelCollection.TuitionApplicantLookupWaitingByTeacherIDAsync(Me.ScheduleOwnerID)
        Else
            ServerReply = Await Me.PupilActivityViewModelCollection.TuitionApplicantLookupWaitingByVenueContactIDAsync(Me.ScheduleOwnerID, Me.ScheduleOwnerName)
        End If

        ' The error is shown before returning, and WaitingListLoaded stays false.
        If Not ServerReply.Success Then
            DisplayErrorMessage("Get Waiting List", ServerReply.ErrorContext, True, Nothing)
            Return ServerReply.ToServerReplyContext
        End If

        WaitingListLoaded = True
        ' The change notification is raised only after the flag is set, so anything bound to the
        ' waiting list refreshes once the data is complete.
        Me.PupilActivityViewModelCollection.RaisePropertyChanged("VmTuitionWaitingList")

        ' This is the same default reply as the early exit, so callers cannot tell a fresh load
        ' from a skipped one.
        Return New ServerReplyContext

    End Function




#Region "Functions"

    ''' <summary>
    ''' Passing ClearList False merges results, keeping current items and skipping plans whose
    ''' ActivityPlan is already listed.
    ''' </summary>
    Public Async Function GetLookupByExamSessionAsync(ExamSession As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server call, so a failed lookup with ClearList True
        ' leaves the list empty.
        If ClearList Then
            Me.VmList.Clear()
        End If

        Dim ServerReply As ServerLKModelListReplyContext(Of Models.LKActivityPlanModel)

        ' The Using block disposes the proxy on every exit, including the early return on failure.
        Dim ActivityPlanProxy As New DataProxy.ActivityPlanProxy(Me.UseMaster, False)
        Using (ActivityPlanProxy)
            ServerReply = Await ActivityPlanProxy.ActivityPlanLookupByExamSessionAsync(ExamSession)

            If Not ServerReply.Success Then
                Return ServerReply.ToServerReplyContext
            End If

            For Each modelListItem In ServerReply.ModelList
                ' With ClearList True every model is built without a duplicate check. For example,
                ' if the list holds plan A and the reply has A and B, a merge builds only B.
                If ClearList OrElse Not Me.VmList.Any(Function(x) x.ActivityPlan = modelListItem.ActivityPlan) Then
                    ' Each view model gets this collection as its parent, and its data load is
                    ' awaited before the next model is processed.
                    Await New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel With {.LKActivityPlanModel = modelListItem}, False).InitialiseDataloadAsync
                End If
            Next
        End Using

        Return New ServerReplyContext

    End Function


#End Region


#Region "PAS.Reports -  Support Functions "


#End Region

#Region "IHelpPopup"


#End Region

End Class

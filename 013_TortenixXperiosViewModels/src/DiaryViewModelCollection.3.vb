' Fills this collection's view-model list with diary lookup records fetched from the server,
' filtered by activity plan year, assessment, centre or consultation event booking. All four
' methods follow the same steps. Each optionally clears the list, then opens a DiaryProxy for one
' lookup call and returns the reply's context if it fails. Otherwise it builds a DiaryViewModel
' around each returned LKDiaryModel and awaits its data load.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
Inherits ListBaseViewModelCollection(Of DiaryViewModel)

#Region "List Items"

    Public Async Function GetLookupByActivityPlanYearAsync(ActivityPlanYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed reply leaves the list empty rather
        ' than unchanged.
        If ClearList = True Then
            Me.VmList.Clear()
        End If
        ' The proxy is disposed on leaving the Using block, including on the early return for a
        ' failed reply.
        Using P As New DiaryProxy(Me.UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKDiaryModel) = Await P.DiaryLookupByActivityPlanYearAsync(ActivityPlanYear)
            ' On failure no view models are built; the caller gets the reply's own context instead
            ' of a new one.
            If Reply.Success = False Then Return Reply.ToServerReplyContext()
            For Each Model As LKDiaryModel In Reply.ModelList
                ' Duplicates are skipped only when appending, matched on DiaryID. Each check
                ' scans the whole list.
                If ClearList = False AndAlso Me.VmList.Any(Function(Vm) Vm.DiaryID = Model.DiaryID) Then Continue For
                ' The new view model is not kept by this method; it receives Me as its first
                ' argument. Each data load is awaited before the next, so models are handled one
                ' at a time in reply order.
                Await New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = Model}, False).InitialiseDataloadAsync
            Next
        End Using
        ' This point is reached only when the reply succeeded.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same steps as the activity plan year lookup, keyed on an assessment.
    ''' </summary>
    Public Async Function GetLookupByAssessmentAsync(Assessment As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            Me.VmList.Clear()
        End If
        Using P As New DiaryProxy(Me.UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKDiaryModel) = Await P.DiaryLookupByAssessmentAsync(Assessment)
            If Reply.Success = False Then Return Reply.ToServerReplyContext()
            For Each Model As LKDiaryModel In Reply.ModelList
                ' Example: with ClearList False and the list holding DiaryID A, a reply of A and B
                ' builds a view model only for B.
                If ClearList = False AndAlso Me.VmList.Any(Function(Vm) Vm.DiaryID = Model.DiaryID) Then Continue For
                Await New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = Model}, False).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same steps, keyed on a centre.
    ''' </summary>
    Public Async Function GetLookupByCentreIDAsync(CentreID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            Me.VmList.Clear()
        End If
        Using P As New DiaryProxy(Me.UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKDiaryModel) = Await P.DiaryLookupByCentreIDAsync(CentreID)
            If Reply.Success = False Then Return Reply.ToServerReplyContext()
            For Each Model As LKDiaryModel In Reply.ModelList
                If ClearList = False AndAlso Me.VmList.Any(Function(Vm) Vm.DiaryID = Model.DiaryID) Then Continue For
                Await New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = Model}, False).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same steps, keyed on a consultation event booking.
    ''' </summary>
    Public Async Function GetLookupByConsultationEventBookingAsync(ConsultationEventBooking As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            Me.VmList.Clear()
        End If
        Using P As New DiaryProxy(Me.UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKDiaryModel) = Await P.DiaryLookupByConsultationEventBookingAsync(ConsultationEventBooking)
            If Reply.Success = False Then Return Reply.ToServerReplyContext()
            For Each Model As LKDiaryModel In Reply.ModelList
                If ClearList = False AndAlso Me.VmList.Any(Function(Vm) Vm.DiaryID = Model.DiaryID) Then Continue For
                Await New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = Model}, False).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function

#End Region

End Class

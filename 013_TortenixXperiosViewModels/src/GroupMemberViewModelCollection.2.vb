' Four lazy-loading lookups fill the collection with group members fetched through a
' GroupMemberProxy, each filtered by a different Guid key. Each method can clear VmList first,
' then opens the proxy with the collection's UseMaster setting and asks it for lookup models. If
' the fetch fails, the method stops and returns the proxy's reply. Otherwise each model is wrapped
' in an LKGroupMemberViewModel, passed with this collection into a new GroupMemberViewModel, and
' its data load is awaited in turn.
Imports Tortenix.Xperios.Core
Imports System.Linq

Partial Public Class GroupMemberViewModelCollection

#Region "LAZY-LOADING"

    '''<summary>
    '''Get any group member passing a filter on Progressed From
    '''</summary>
    Public Async Function GetLookupByProgressedFromAsync(ProgressedFrom As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the fetch, so if the proxy call then fails the list stays empty
        ' rather than keeping its earlier items.
        If ClearList Then Me.VmList.Clear()

        ' The proxy is disposed on leaving the Using block, including on the early failure return
        ' below.
        Using Dal As New DataProxy.GroupMemberProxy(Me.UseMaster, False)

            Dim LkModelList = Await Dal.GroupMemberLookupByProgressedFromAsync(ProgressedFrom)
            ' A failed lookup returns the proxy's own reply converted to a ServerReplyContext, and
            ' no view models are built.
            If Not LkModelList.Success Then Return LkModelList.ToServerReplyContext

            For Each LkModel In LkModelList.ModelList
                ' Only in append mode, a model is skipped when any existing item's ActivityID
                ' equals its Id, so repeating a lookup with ClearList False does not build a
                ' second view model for it; each check scans the whole list.
                If (Not ClearList) AndAlso Me.VmList.Any(Function(x) x.ActivityID = LkModel.Id) Then Continue For

                Dim vm = New Tortenix.Xperios.ViewModels.GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = LkModel}, False)
                ' Loads run one at a time: each view model finishes loading before the next is
                ' created.
                Await vm.InitialiseDataloadAsync()

            Next
        End Using

        ' A fresh ServerReplyContext reports success to the caller.
        Return New ServerReplyContext

    End Function

    '''<summary>
    '''Get any group member passing a filter on Academic Year
    '''</summary>
    Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        Using Dal As New DataProxy.GroupMemberProxy(Me.UseMaster, False)

            Dim LkModelList = Await Dal.GroupMemberLookupByAcademicYearAsync(AcademicYear)
            If Not LkModelList.Success Then Return LkModelList.ToServerReplyContext

            For Each LkModel In LkModelList.ModelList
                If (Not ClearList) AndAlso Me.VmList.Any(Function(x) x.ActivityID = LkModel.Id) Then Continue For

                Dim vm = New Tortenix.Xperios.ViewModels.GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = LkModel}, False)
                Await vm.InitialiseDataloadAsync()

            Next
        End Using

        Return New ServerReplyContext

    End Function

    '''<summary>
    '''Get any group member passing a filter on Activity Rate
    '''</summary>
    Public Async Function GetLookupByActivityRateAsync(ActivityRate As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Same clear-then-fetch order as above, so a failed Activity Rate lookup also leaves the
        ' list empty.
        If ClearList Then Me.VmList.Clear()

        Using Dal As New DataProxy.GroupMemberProxy(Me.UseMaster, False)

            Dim LkModelList = Await Dal.GroupMemberLookupByActivityRateAsync(ActivityRate)
            If Not LkModelList.Success Then Return LkModelList.ToServerReplyContext

            For Each LkModel In LkModelList.ModelList
                If (Not ClearList) AndAlso Me.VmList.Any(Function(x) x.ActivityID = LkModel.Id) Then Continue For

                Dim vm = New Tortenix.Xperios.ViewModels.GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = LkModel}, False)
                Await vm.InitialiseDataloadAsync()

            Next
        End Using

        Return New ServerReplyContext

    End Function

    '''<summary>
    '''Get any group member passing a filter on Audition Applicant
    '''</summary>
    Public Async Function GetLookupByAuditionApplicantAsync(AuditionApplicant As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        Using Dal As New DataProxy.GroupMemberProxy(Me.UseMaster, False)

            Dim LkModelList = Await Dal.GroupMemberLookupByAuditionApplicantAsync(AuditionApplicant)
            If Not LkModelList.Success Then Return LkModelList.ToServerReplyContext

            For Each LkModel In LkModelList.ModelList
                If (Not ClearList) AndAlso Me.VmList.Any(Function(x) x.ActivityID = LkModel.Id) Then Continue For

                Dim vm = New Tortenix.Xperios.ViewModels.GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = LkModel}, False)
                Await vm.InitialiseDataloadAsync()

            Next
        End Using

        ' Reached only after every returned model was either skipped or loaded.
        Return New ServerReplyContext

    End Function


#End Region


End Class

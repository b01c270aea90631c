' Loads diary lookup records from the server into this collection's view model list, using one of
' four filters. Each method may first clear the list, then opens a DiaryProxy with UseMaster and
' awaits the matching lookup call. On failure it returns the proxy's reply converted to a
' ServerReplyContext. On success each returned model is wrapped in an LKDiaryViewModel, passed
' with this collection to a new DiaryViewModel, and initialised one at a time in the order the
' server returned them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)


#Region "Get Lookups"

    ''' <summary>
    ''' ClearList defaults to True; passing False keeps existing entries, so results from several
    ''' lookups build up in the list.
    ''' </summary>
    Public Async Function GetLookupByActivityPlanYearOwnerAsync(ActivityPlanYear As Guid, Owner As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server call, so a failed lookup leaves it empty rather
        ' than holding the old entries.
        If ClearList = True Then Me.VmList.Clear()

        ' Using disposes the proxy on every exit, including the early return on failure.
        Using proxy As New DiaryProxy(Me.UseMaster, False)
            Dim result = Await proxy.DiaryLookupByActivityPlanYearOwnerAsync(ActivityPlanYear, Owner)
            If result.Success = False Then Return result.ToServerReplyContext
            For Each lkModel In result.ModelList
                ' Each view model finishes initialising before the next is built; it is not stored
                ' here, and this collection is its first constructor argument.
                Await (New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = lkModel}, False)).InitialiseDataloadAsync

            Next
        End Using

        ' On success this returns a new ServerReplyContext rather than the proxy's result.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow as the owner-based lookup, filtered by plan year and session number.
    ''' </summary>
    Public Async Function GetLookupByActivityPlanYearSessionNoAsync(ActivityPlanYear As Guid, SessionNo As Integer, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()

        Using proxy As New DiaryProxy(Me.UseMaster, False)
            Dim result = Await proxy.DiaryLookupByActivityPlanYearSessionNoAsync(ActivityPlanYear, SessionNo)
            If result.Success = False Then Return result.ToServerReplyContext
            For Each lkModel In result.ModelList
                Await (New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = lkModel}, False)).InitialiseDataloadAsync

            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' ContactCategory comes before ActivityPlanYear here, in the same order as the proxy call.
    ''' </summary>
    Public Async Function GetLookupByContactCategoryActivityPlanYearAsync(ContactCategory As Integer, ActivityPlanYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()

        Using proxy As New DiaryProxy(Me.UseMaster, False)
            Dim result = Await proxy.DiaryLookupByContactCategoryActivityPlanYearAsync(ContactCategory, ActivityPlanYear)
            If result.Success = False Then Return result.ToServerReplyContext
            For Each lkModel In result.ModelList
                Await (New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = lkModel}, False)).InitialiseDataloadAsync

            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Filters by Owner alone, with no plan year.
    ''' </summary>
    Public Async Function GetLookupByOwnerAsync(Owner As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()

        Using proxy As New DiaryProxy(Me.UseMaster, False)
            Dim result = Await proxy.DiaryLookupByOwnerAsync(Owner)
            If result.Success = False Then Return result.ToServerReplyContext
            For Each lkModel In result.ModelList
                Await (New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = lkModel}, False)).InitialiseDataloadAsync

            Next
        End Using

        Return New ServerReplyContext
    End Function

#End Region

End Class

' Builds group member view models for this collection from lookups keyed by one Guid each: group,
' interest source, leave reason or additional information form. Each method opens a
' GroupMemberProxy, returns the proxy's reply as a ServerReplyContext on failure, and otherwise
' creates a GroupMemberViewModel from each returned model (passing Me) and awaits its data load.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.DataProxy

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class GroupMemberViewModelCollection

#Region "Lookups"
  Public Async Function GetLookupByGroupIDAsync(GroupID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' With ClearList False, existing entries stay and the results are merged into them.
    If ClearList Then Me.VmList.Clear()
    Dim dp As New GroupMemberProxy(UseMaster, False)
    Using dp
      Dim Reply = Await dp.GroupMemberLookupByGroupIDAsync(GroupID)
      ' If ClearList was True, the list is already empty when a failure returns here.
      If Not Reply.Success Then Return Reply.ToServerReplyContext
      For Each Info In Reply.ModelList
        ' The ID check runs only when appending. If VmList holds X and the reply has X and Y, only
        ' Y is built. When clearing, duplicate IDs within one reply are not filtered.
        If Not ClearList AndAlso Me.VmList.Any(Function(v) v.ID = Info.ID) Then Continue For
        ' Each load is awaited before the next starts, so view models initialise one at a time in
        ' reply order.
        Await New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Info}, False).InitialiseDataloadAsync
      Next
    End Using
    ' Success returns a new default context, not the proxy's reply.
    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Same flow as the group lookup, keyed by interest source.
  ''' </summary>
  Public Async Function GetLookupByInterestSourceAsync(InterestSource As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then Me.VmList.Clear()
    Dim dp As New GroupMemberProxy(UseMaster, False)
    Using dp
      Dim Reply = Await dp.GroupMemberLookupByInterestSourceAsync(InterestSource)
      If Not Reply.Success Then Return Reply.ToServerReplyContext
      For Each Info In Reply.ModelList
        If Not ClearList AndAlso Me.VmList.Any(Function(v) v.ID = Info.ID) Then Continue For
        Await New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Info}, False).InitialiseDataloadAsync
      Next
    End Using
    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Same flow, keyed by leave reason.
  ''' </summary>
  Public Async Function GetLookupByLeaveReasonAsync(LeaveReason As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then Me.VmList.Clear()
    Dim dp As New GroupMemberProxy(UseMaster, False)
    Using dp
      Dim Reply = Await dp.GroupMemberLookupByLeaveReasonAsync(LeaveReason)
      If Not Reply.Success Then Return Reply.ToServerReplyContext
      For Each Info In Reply.ModelList
        If Not ClearList AndAlso Me.VmList.Any(Function(v) v.ID = Info.ID) Then Continue For
        Await New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Info}, False).InitialiseDataloadAsync
      Next
    End Using
    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Same flow, keyed by additional information form.
  ''' </summary>
  Public Async Function GetLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then Me.VmList.Clear()
    Dim dp As New GroupMemberProxy(UseMaster, False)
    Using dp
      Dim Reply = Await dp.GroupMemberLookupByAdditionalInformationFormAsync(AdditionalInformationForm)
      If Not Reply.Success Then Return Reply.ToServerReplyContext
      For Each Info In Reply.ModelList
        If Not ClearList AndAlso Me.VmList.Any(Function(v) v.ID = Info.ID) Then Continue For
        Await New GroupMemberViewModel(Me, True, Nothing, New LKGroupMemberViewModel With {.LKGroupMemberModel = Info}, False).InitialiseDataloadAsync
      Next
    End Using
    Return New ServerReplyContext
  End Function
#End Region

End Class
End Namespace

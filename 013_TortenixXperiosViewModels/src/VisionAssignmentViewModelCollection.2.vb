' Loads vision assignment lookup records from the server, filtered by teacher, moderator, partner
' or vision period, and builds a VisionAssignmentViewModel for each one, tied to this collection.
' All four methods follow one pattern: they optionally clear VmList, then call the matching
' VisionAssignmentProxy lookup inside a Using block so the proxy is disposed. On failure they
' return the server's reply; otherwise they create and await the initialisation of one view model
' per returned record, in server order. When ClearList is False, records whose ID is already in
' VmList are skipped, so repeated calls can merge results from several filters.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class VisionAssignmentViewModelCollection
  Inherits ListBaseViewModelCollection(Of VisionAssignmentViewModel)

  Public Async Function GetLookupByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' Clearing happens before the server call, so a failed lookup with ClearList True still leaves
    ' VmList empty.
    If ClearList Then
      VmList.Clear()
    End If
    Using proxy As New VisionAssignmentProxy(UseMaster, False)
      Dim reply As ServerLKModelListReplyContext(Of LKVisionAssignmentModel) = Await proxy.VisionAssignmentLookupByTeacherIDAsync(TeacherID)
      If Not reply.Success Then
        Return reply.ToServerReplyContext()
      End If
      For Each lkModel As LKVisionAssignmentModel In reply.ModelList
        ' This check runs only when appending, and the Any scan walks every current entry, so
        ' merging n records into m existing ones costs about n times m ID comparisons. With
        ' ClearList True nothing is checked, so duplicate IDs within one reply are all kept.
        If Not ClearList AndAlso VmList.Any(Function(vm) vm.ID = lkModel.ID) Then
          Continue For
        End If
        ' The new view model gets Me as its owner, and this method does not add it to VmList. Each
        ' one is initialised in turn, one await at a time.
        Await New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel() With {.LKVisionAssignmentModel = lkModel}, False).InitialiseDataloadAsync()
      Next
    End Using
    ' This line is reached only after every record has been processed, and on success the proxy's
    ' reply itself is not returned.
    Return New ServerReplyContext()
  End Function

  Public Async Function GetLookupByModeratorAsync(Moderator As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then
      VmList.Clear()
    End If
    Using proxy As New VisionAssignmentProxy(UseMaster, False)
      Dim reply As ServerLKModelListReplyContext(Of LKVisionAssignmentModel) = Await proxy.VisionAssignmentLookupByModeratorAsync(Moderator)
      If Not reply.Success Then
        Return reply.ToServerReplyContext()
      End If
      For Each lkModel As LKVisionAssignmentModel In reply.ModelList
        If Not ClearList AndAlso VmList.Any(Function(vm) vm.ID = lkModel.ID) Then
          Continue For
        End If
        Await New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel() With {.LKVisionAssignmentModel = lkModel}, False).InitialiseDataloadAsync()
      Next
    End Using
    Return New ServerReplyContext()
  End Function

  Public Async Function GetLookupByPartnerAsync(Partner As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then
      VmList.Clear()
    End If
    Using proxy As New VisionAssignmentProxy(UseMaster, False)
      Dim reply As ServerLKModelListReplyContext(Of LKVisionAssignmentModel) = Await proxy.VisionAssignmentLookupByPartnerAsync(Partner)
      If Not reply.Success Then
        Return reply.ToServerReplyContext()
      End If
      For Each lkModel As LKVisionAssignmentModel In reply.ModelList
        If Not ClearList AndAlso VmList.Any(Function(vm) vm.ID = lkModel.ID) Then
          Continue For
        End If
        Await New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel() With {.LKVisionAssignmentModel = lkModel}, False).InitialiseDataloadAsync()
      Next
    End Using
    Return New ServerReplyContext()
  End Function

  Public Async Function GetLookupByVisionPeriodAsync(VisionPeriod As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then
      VmList.Clear()
    End If
    Using proxy As New VisionAssignmentProxy(UseMaster, False)
      Dim reply As ServerLKModelListReplyContext(Of LKVisionAssignmentModel) = Await proxy.VisionAssignmentLookupByVisionPeriodAsync(VisionPeriod)
      If Not reply.Success Then
        Return reply.ToServerReplyContext()
      End If
      For Each lkModel As LKVisionAssignmentModel In reply.ModelList
        If Not ClearList AndAlso VmList.Any(Function(vm) vm.ID = lkModel.ID) Then
          Continue For
        End If
        Await New VisionAssignmentViewModel(Me, True, Nothing, New LKVisionAssignmentViewModel() With {.LKVisionAssignmentModel = lkModel}, False).InitialiseDataloadAsync()
      Next
    End Using
    Return New ServerReplyContext()
  End Function
End Class

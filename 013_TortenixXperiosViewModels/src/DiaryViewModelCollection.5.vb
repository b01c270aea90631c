' Loads diary lookup records filtered by a single key and builds a DiaryViewModel for each record.
' All four methods follow the same order: optionally clear VmList, fetch from a DiaryProxy, return
' the failure reply if the fetch fails, then build and initialise one view model per record. When
' ClearList is False, the existing items stay and records whose DiaryID matches an existing ID are
' skipped, so repeated calls can combine results from several keys.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
  Inherits ListBaseViewModelCollection(Of DiaryViewModel)

  Public Async Function GetLookupByRegisterKeyAsync(RegisterKey As Guid,
                                                    Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    Dim MyReply As ServerLKModelListReplyContext(Of LKDiaryModel)

    ' The list is cleared before the server call, so with ClearList True a failed request still
    ' leaves the list empty.
    If ClearList Then
      Me.VmList.Clear
    End If

    ' The Using block disposes the proxy once the reply arrives, so the loop below works only on
    ' the fetched ModelList.
    Using MyProxy As New DiaryProxy(Me.UseMaster, False)
      MyReply = Await MyProxy.DiaryLookupByRegisterKeyAsync(RegisterKey)
    End Using

    ' The failure is converted to a plain ServerReplyContext, so every lookup returns the same
    ' reply type.
    If Not MyReply.Success Then
      Return MyReply.ToServerReplyContext
    End If

    For Each MyModel In MyReply.ModelList
      ' This is a linear scan per record. For example, if the list holds A and B and the reply
      ' brings A and C, only C is built.
      If Not ClearList AndAlso
         Me.VmList.Any(Function(Vm As DiaryViewModel) Vm.ID = MyModel.DiaryID) Then
        Continue For
      End If

      ' The collection is passed to the new view model, but this method never adds it to VmList.
      ' Each load is awaited in turn, so records initialise one at a time in reply order.
      Await New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel() With {.LKDiaryModel = MyModel}, False).InitialiseDataloadAsync()
    Next

    ' On success, a new empty reply is returned rather than the lookup reply.
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Same steps as the register lookup, filtered by school.
  ''' </summary>
  Public Async Function GetLookupBySchoolIDAsync(SchoolID As Guid,
                                                 Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    Dim MyReply As ServerLKModelListReplyContext(Of LKDiaryModel)

    If ClearList Then
      Me.VmList.Clear
    End If

    Using MyProxy As New DiaryProxy(Me.UseMaster, False)
      MyReply = Await MyProxy.DiaryLookupBySchoolIDAsync(SchoolID)
    End Using

    If Not MyReply.Success Then
      Return MyReply.ToServerReplyContext
    End If

    For Each MyModel In MyReply.ModelList
      If Not ClearList AndAlso
         Me.VmList.Any(Function(Vm As DiaryViewModel) Vm.ID = MyModel.DiaryID) Then
        Continue For
      End If

      Await New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel() With {.LKDiaryModel = MyModel}, False).InitialiseDataloadAsync()
    Next

    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Same steps, filtered by task result.
  ''' </summary>
  Public Async Function GetLookupByTaskResultAsync(TaskResult As Guid,
                                                   Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    Dim MyReply As ServerLKModelListReplyContext(Of LKDiaryModel)

    If ClearList Then
      Me.VmList.Clear
    End If

    Using MyProxy As New DiaryProxy(Me.UseMaster, False)
      MyReply = Await MyProxy.DiaryLookupByTaskResultAsync(TaskResult)
    End Using

    If Not MyReply.Success Then
      Return MyReply.ToServerReplyContext
    End If

    For Each MyModel In MyReply.ModelList
      If Not ClearList AndAlso
         Me.VmList.Any(Function(Vm As DiaryViewModel) Vm.ID = MyModel.DiaryID) Then
        Continue For
      End If

      Await New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel() With {.LKDiaryModel = MyModel}, False).InitialiseDataloadAsync()
    Next

    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Same steps, filtered by teacher.
  ''' </summary>
  Public Async Function GetLookupByTeacherIDAsync(TeacherID As Guid,
                                                  Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    Dim MyReply As ServerLKModelListReplyContext(Of LKDiaryModel)

    If ClearList Then
      Me.VmList.Clear
    End If

    Using MyProxy As New DiaryProxy(Me.UseMaster, False)
      MyReply = Await MyProxy.DiaryLookupByTeacherIDAsync(TeacherID)
    End Using

    If Not MyReply.Success Then
      Return MyReply.ToServerReplyContext
    End If

    For Each MyModel In MyReply.ModelList
      If Not ClearList AndAlso
         Me.VmList.Any(Function(Vm As DiaryViewModel) Vm.ID = MyModel.DiaryID) Then
        Continue For
      End If

      Await New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel() With {.LKDiaryModel = MyModel}, False).InitialiseDataloadAsync()
    Next

    Return New ServerReplyContext
  End Function

End Class

' Fills this collection with tuition applicant lookup entries fetched by one of four keys:
' additional information form, prospectus item, pupil ID or remission. Each method follows the
' same steps. It optionally empties VmList, opens a TuitionApplicantProxy for one server lookup,
' then builds and initialises a TuitionApplicantViewModel for each returned lookup model, one at a
' time. With ClearList set to False the methods append, skipping models whose ID is already
' present, so lookups by different keys can be combined.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices

Partial Public Class TuitionApplicantViewModelCollection
  Inherits PupilActivityViewModelCollection

  ''' <summary>
  ''' On failure the reply's own context is returned. When ClearList is True the list has already
  ''' been emptied by then, so a failed call leaves it empty.
  ''' </summary>
  Public Async Function GetLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then VmList.Clear()
    ' The Using block disposes the proxy on every exit, including the early return on failure.
    Using Proxy As New TuitionApplicantProxy(UseMaster, False)
      Dim ReplyContext As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await Proxy.TuitionApplicantLookupByAdditionalInformationFormAsync(AdditionalInformationForm)
      If Not ReplyContext.Success Then Return ReplyContext.ToServerReplyContext
      For Each LKModel In ReplyContext.ModelList
        ' When appending, IDs already listed are skipped: if VmList holds A and the reply has A
        ' and B, only B gets a view model. After a clear, every returned model is processed
        ' without this check.
        If ClearList OrElse Not VmList.Any(Function(ListVM As IPupilActivityViewModel) ListVM.ID = LKModel.ID) Then
          ' Each view model gets this collection as its first argument and is not kept in a local.
          ' Its data load is awaited before the next one is built.
          Await New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = LKModel}, False).InitialiseDataloadAsync()
        End If
      Next
    End Using
    ' On success a new ServerReplyContext is returned rather than the lookup reply.
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Same steps as the lookup by additional information form, keyed by a prospectus item.
  ''' </summary>
  Public Async Function GetLookupByProspectusItemAsync(ProspectusItem As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then VmList.Clear()
    Using Proxy As New TuitionApplicantProxy(UseMaster, False)
      Dim ReplyContext As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await Proxy.TuitionApplicantLookupByProspectusItemAsync(ProspectusItem)
      If Not ReplyContext.Success Then Return ReplyContext.ToServerReplyContext
      For Each LKModel In ReplyContext.ModelList
        If ClearList OrElse Not VmList.Any(Function(ListVM As IPupilActivityViewModel) ListVM.ID = LKModel.ID) Then
          Await New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = LKModel}, False).InitialiseDataloadAsync()
        End If
      Next
    End Using
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Same steps again, keyed by the pupil's ID.
  ''' </summary>
  Public Async Function GetLookupByPupilIDAsync(PupilID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then VmList.Clear()
    Using Proxy As New TuitionApplicantProxy(UseMaster, False)
      Dim ReplyContext As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await Proxy.TuitionApplicantLookupByPupilIDAsync(PupilID)
      If Not ReplyContext.Success Then Return ReplyContext.ToServerReplyContext
      For Each LKModel In ReplyContext.ModelList
        If ClearList OrElse Not VmList.Any(Function(ListVM As IPupilActivityViewModel) ListVM.ID = LKModel.ID) Then
          Await New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = LKModel}, False).InitialiseDataloadAsync()
        End If
      Next
    End Using
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Same steps again, keyed by a remission.
  ''' </summary>
  Public Async Function GetLookupByRemissionAsync(Remission As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then VmList.Clear()
    Using Proxy As New TuitionApplicantProxy(UseMaster, False)
      Dim ReplyContext As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await Proxy.TuitionApplicantLookupByRemissionAsync(Remission)
      If Not ReplyContext.Success Then Return ReplyContext.ToServerReplyContext
      For Each LKModel In ReplyContext.ModelList
        If ClearList OrElse Not VmList.Any(Function(ListVM As IPupilActivityViewModel) ListVM.ID = LKModel.ID) Then
          Await New TuitionApplicantViewModel(Me, True, Nothing, New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = LKModel}, False).InitialiseDataloadAsync()
        End If
      Next
    End Using
    Return New ServerReplyContext
  End Function

End Class

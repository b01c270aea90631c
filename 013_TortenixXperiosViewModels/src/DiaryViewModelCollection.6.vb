' Loads diary lookup results from the server into this collection's view model list, filtered by
' teacher contract, tuition applicant, venue room or a seven-value composite key. Each method can
' first clear VmList, then opens a DiaryProxy with UseMaster and awaits one lookup call. On
' failure it returns the converted server reply. On success it wraps each returned LKDiaryModel in
' an LKDiaryViewModel, builds a DiaryViewModel with this collection as its first argument, and
' awaits that view model's InitialiseDataloadAsync before moving to the next.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DiaryViewModelCollection : Inherits ListBaseViewModelCollection(Of DiaryViewModel)

#Region "Lookup"

  ''' <summary>
  ''' Shadows hides any base member with the same name, so a call made through a base-typed
  ''' reference runs the base version instead. When ClearList is False, results are appended and
  ''' models whose Id is already in VmList are skipped: with existing Ids {A, B} and a reply of {B,
  ''' C}, only C is loaded.
  ''' </summary>
  Public Shadows Async Function GetLookupByTeacherContractAsync(ByVal TeacherContract As Guid,
                                                    Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the server call, so if the lookup fails it is left empty rather
    ' than holding the old entries.
    If ClearList Then Me.VmList.Clear()

    Dim lCollectionProxy As DiaryProxy

    lCollectionProxy = New DiaryProxy(UseMaster, False)

    ' Using disposes the proxy on the early failure return as well as after the loop.
    Using lCollectionProxy
      Dim lReplyContext As ServerLKModelListReplyContext(Of LKDiaryModel)

      lReplyContext = Await lCollectionProxy.DiaryLookupByTeacherContractAsync(TeacherContract)

      ' On failure the server's own reply is converted and returned, so callers see its error
      ' details rather than a new context.
      If Not lReplyContext.Success Then Return lReplyContext.ToServerReplyContext

      For Each lLKModel As LKDiaryModel In lReplyContext.ModelList

        ' Any scans the whole list once for each returned model, so the cost grows with list size
        ' times reply size.
        If Not ClearList AndAlso
           Me.VmList.Any(Function(v) v.Id = lLKModel.Id) Then
          Continue For
        End If

        ' Each data load is awaited before the next begins, so loads run one at a time in reply
        ' order. If one throws, the loop stops, the exception propagates, and the earlier models
        ' stay loaded.
        Await New DiaryViewModel(Me,
                                 True,
                                 Nothing,
                                 New LKDiaryViewModel With {.LKDiaryModel = lLKModel},
                                 False).InitialiseDataloadAsync()

      Next

    End Using

    ' On success a new ServerReplyContext is returned in place of the lookup reply.
    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Follows the same flow as the teacher-contract lookup, keyed by tuition applicant.
  ''' </summary>
  Public Shadows Async Function GetLookupByTuitionApplicantAsync(ByVal TuitionApplicant As Guid,
                                                    Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then Me.VmList.Clear()

    Dim lCollectionProxy As DiaryProxy

    lCollectionProxy = New DiaryProxy(UseMaster, False)

    Using lCollectionProxy
      Dim lReplyContext As ServerLKModelListReplyContext(Of LKDiaryModel)

      lReplyContext = Await lCollectionProxy.DiaryLookupByTuitionApplicantAsync(TuitionApplicant)

      If Not lReplyContext.Success Then Return lReplyContext.ToServerReplyContext

      For Each lLKModel As LKDiaryModel In lReplyContext.ModelList

        If Not ClearList AndAlso
           Me.VmList.Any(Function(v) v.Id = lLKModel.Id) Then
          Continue For
        End If

        Await New DiaryViewModel(Me,
                                 True,
                                 Nothing,
                                 New LKDiaryViewModel With {.LKDiaryModel = lLKModel},
                                 False).InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Follows the same flow as the teacher-contract lookup, keyed by venue room.
  ''' </summary>
  Public Shadows Async Function GetLookupByVenueRoomAsync(ByVal VenueRoom As Guid,
                                                    Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then Me.VmList.Clear()

    Dim lCollectionProxy As DiaryProxy

    lCollectionProxy = New DiaryProxy(UseMaster, False)

    Using lCollectionProxy
      Dim lReplyContext As ServerLKModelListReplyContext(Of LKDiaryModel)

      lReplyContext = Await lCollectionProxy.DiaryLookupByVenueRoomAsync(VenueRoom)

      If Not lReplyContext.Success Then Return lReplyContext.ToServerReplyContext

      For Each lLKModel As LKDiaryModel In lReplyContext.ModelList

        If Not ClearList AndAlso
           Me.VmList.Any(Function(v) v.Id = lLKModel.Id) Then
          Continue For
        End If

        Await New DiaryViewModel(Me,
                                 True,
                                 Nothing,
                                 New LKDiaryViewModel With {.LKDiaryModel = lLKModel},
                                 False).InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext
  End Function
  ''' <summary>
  ''' Passes all seven values to the proxy in the order declared here. This method has no Id check,
  ''' so even with ClearList False every returned model is loaded.
  ''' </summary>
  Public Shadows Async Function GetLookupByContactCategoryCreditProcessedOwnerActivityPlanYearSessionNoStartDateTimeRegisterKeyAsync(ByVal ContactCategory As Integer, ByVal CreditProcessed As Date, ByVal Owner As Guid, ByVal ActivityPlanYear As Guid, ByVal SessionNo As Integer, ByVal StartDateTime As Date, ByVal RegisterKey As Guid,
                                                    Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then Me.VmList.Clear()

    Dim lCollectionProxy As DiaryProxy

    lCollectionProxy = New DiaryProxy(UseMaster, False)

    Using lCollectionProxy
      Dim lReplyContext As ServerLKModelListReplyContext(Of LKDiaryModel)

      lReplyContext = Await lCollectionProxy.DiaryLookupByContactCategoryCreditProcessedOwnerActivityPlanYearSessionNoStartDateTimeRegisterKeyAsync(ContactCategory, CreditProcessed, Owner, ActivityPlanYear, SessionNo, StartDateTime, RegisterKey)

      If Not lReplyContext.Success Then Return lReplyContext.ToServerReplyContext

      For Each lLKModel As LKDiaryModel In lReplyContext.ModelList

        Await New DiaryViewModel(Me,
                                 True,
                                 Nothing,
                                 New LKDiaryViewModel With {.LKDiaryModel = lLKModel},
                                 False).InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext
  End Function


#End Region


End Class

' Loads exam session applicant lookup data through ExamSessionApplicantProxy and wraps each
' returned model in an ExamSessionApplicantViewModel tied to this collection. Each method opens a
' proxy for one call and disposes it afterwards. If the call fails, the proxy's error is returned
' and no view models are built. Otherwise each model gets a view model that is fully initialised.
' The single-item lookup also makes its view model the current item, while the list lookups can
' clear VmList first.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModelCollection

#Region "Loading Data"

  'Quick load functions

  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ExamSessionApplicantViewModel))

    Dim mReturnReply As New ServerObjectReplyContext(Of ExamSessionApplicantViewModel)
    Using oItemProxy As New ExamSessionApplicantProxy(UseMaster, False)

      Dim oReplyContext = Await oItemProxy.ExamSessionApplicantLookupItemAsync(ID)
      If Not oReplyContext.Success Then
        ' The error context is passed on, and no view model is built or selected.
        mReturnReply.SetError(oReplyContext.ErrorContext, "")
        Return mReturnReply
      End If

      Dim oVM As New ExamSessionApplicantViewModel(Me, True, Nothing,
                                New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = oReplyContext.Model}, False)

      ' Initialisation is awaited before the view model is returned or made current, so callers
      ' never get a half-loaded item.
      Await oVM.InitialiseDataloadAsync()
      mReturnReply.ReplyObject = oVM
      Await SetCurrentListItemAsync(oVM)

    End Using

    Return mReturnReply

  End Function

  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' With ClearList False, the loaded items are added to the existing contents instead of
    ' replacing them.
    If ClearList Then VmList.Clear()

    Using oItemProxy As New ExamSessionApplicantProxy(UseMaster, False)

      Dim oReplyContext = Await oItemProxy.ExamSessionApplicantLookupAsync(Predicate)
      If Not oReplyContext.Success Then Return oReplyContext.ToServerReplyContext

      For Each oModel In oReplyContext.ModelList
        Dim oVM As New ExamSessionApplicantViewModel(Me, True, Nothing,
                                  New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = oModel}, False)

        Await oVM.InitialiseDataloadAsync()

      Next

    End Using

    ' LeaveCurrent refreshes the list without moving the current record.
    RefreshCollectionList(SetCurrentRecordEnum.LeaveCurrent)
    Return New ServerReplyContext

  End Function

  Public Async Function GetLookupByBursary1Async(Bursary1 As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then VmList.Clear()

    Using oItemProxy As New ExamSessionApplicantProxy(UseMaster, False)

      Dim oReplyContext = Await oItemProxy.ExamSessionApplicantLookupByBursary1Async(Bursary1)
      If Not oReplyContext.Success Then Return oReplyContext.ToServerReplyContext

      For Each oModel In oReplyContext.ModelList
        ' When appending, any model whose ExamSessionApplicant is already in VmList is skipped.
        ' For example, if the list holds A and the reply holds A and B, only B is built.
        If Not ClearList Then If VmList.Any(Function(x) DirectCast(x, ExamSessionApplicantViewModel).ExamSessionApplicant = oModel.ExamSessionApplicant) Then Continue For

        Dim oVM As New ExamSessionApplicantViewModel(Me, True, Nothing,
                                  New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = oModel}, False)

        Await oVM.InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext

  End Function

#End Region


End Class

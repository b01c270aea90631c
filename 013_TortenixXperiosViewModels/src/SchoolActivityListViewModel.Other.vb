Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
    Implements IActivityClientViewModel.LoadHiresLookupByResourceAsync
  ''' <summary>
  ''' Hires for the debtor are marked as awaiting provide, and their assignments are loaded one by
  ''' one.
  ''' </summary>
  Async Function LoadHiresLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerReplyContext) _
  Implements IActivityClientViewModel.LoadHiresLookupByDebtorAsync

    Using lDPXClient = New HireProxy
      Dim lLKHireServerModelListReplyContext = Await lDPXClient.HireLookupByDebtorAsync(Debtor)
      If lLKHireServerModelListReplyContext.Success Then
        For Each lLKHireModel In lLKHireServerModelListReplyContext.ModelList
          ' Skips hires already listed, so calling this again adds no duplicates.
          If Me.VmList.Any(Function(p) p.LKViewModel.PKEquals(lLKHireModel.HireID)) = False Then
            Dim lHireViewModel = New HireViewModel(Me, True,,,) With {.LKViewModel = New LKHireViewModel With {.LKHireModel = lLKHireModel}, .IsAwaitingProvide = True}
            Dim lServerReplyContext = Await Me.LoadAssignmentsAsync(lHireViewModel.HireID)
          End If
        Next
      End If
      ' Reflects only the debtor lookup, because the assignment results above are not checked.
      Return lLKHireServerModelListReplyContext
    End Using
  End Function

  Private Async Function PrepareSchoolResourceAddHireAsync() As Task(Of ServerReplyContext)
    Dim lServerReplyContext As ServerReplyContext

    lServerReplyContext = Await PrepareResourceAddHireAsync()
    If lServerReplyContext.Success = False Then
      Return lServerReplyContext
    End If

  End Function

  Private Async Function PreparePupilResourceAddHireAsync() As Task(Of ServerReplyContext)
    Dim lServerReplyContext As ServerReplyContext
    Await PrepareResourceAddHireAsync()
    Return lServerReplyContext

  End Function

  Private Async Function PrepareTuitionLinkedResourceAddHireAsync(TuitionApplicantViewModel As TuitionApplicantViewModel) As Task(Of ServerReplyContext)
    Dim lServerReplyContext As ServerReplyContext

    lServerReplyContext = Await PrepareResourceAddHireAsync()
    If lServerReplyContext.Success = False Then
      Return lServerReplyContext
    End If

  End Function

  ''' <summary>
  ''' A failed lookup returns without a message, but a failed item load shows an error and returns
  ''' that reply.
  ''' </summary>
  Public Async Function LoadHiresLookupByIDAsync(Hire As Guid) As Task(Of ServerReplyContext) _
  Implements IActivityClientViewModel.LoadHiresLookupByIDAsync
    Dim lHireProxy = New HireProxy
    Dim lServerReplyContext = Await lHireProxy.HireLookupItemAsync(Hire)
    If lServerReplyContext.Success Then
      Dim lHireViewModel = New HireViewModel(Me, True,, New LKHireViewModel With {.LKHireModel = lServerReplyContext.Model})
      Dim lHireViewModelEnsureItemLoadedServerReplyContext = Await lHireViewModel.EnsureItemLoadedAsync
      If lHireViewModelEnsureItemLoadedServerReplyContext.Success = False Then
        BaseViewModel.DisplayErrorMessage("Error Loading Member", lHireViewModelEnsureItemLoadedServerReplyContext.ErrorContext.ToString, True)
        Return lHireViewModelEnsureItemLoadedServerReplyContext
      End If
      Return lServerReplyContext
    Else
      Return lServerReplyContext
    End If
  End Function


End Class

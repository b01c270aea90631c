Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLRefundViewModel
  Public Overrides Async Function InitialiseDataload() As Task(Of ServerReplyContext)
    ' Bit 1 of the mask controls refund line loading. Lookups and dataload must be prepared before
    ' the lines are fetched.
    If (Me.IncludeDependantsMask And 1) > 0 Then
      Await Me.DLRefundLineViewModelCollection.LoadLookupsAsync
      Await Me.DLRefundLineViewModelCollection.InitialiseDataloadAsync

      Using Reply = Await Me.DLRefundLineViewModelCollection.GetItemsByTransIDAsync(Me.TransID)
        If Reply.Success = False Then
          BaseViewModel.DisplayErrorMessage("Get child DLRefundLine records", Reply.ErrorContext, Nothing)
          Return Reply.ToServerReplyContext
        End If

        ' The item's line models are replaced only when the fetch succeeds. A failure returns
        ' early with the error reply.
        Me.ItemModel.DLRefundLineModels = Reply.ModelList
      End Using

    End If

    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Public Overrides Async Function LoadDependantList() As Task(Of ServerReplyContext)
    If (Me.IncludeDependantsMask And 1) > 0 Then
      Await Me.DLRefundLineViewModelCollection.LoadDependantListAsync(Me.ItemModel.DLRefundLineModels)

    End If

    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Public Overrides Async Function SaveUserCode() As Task(Of ServerReplyContext)
    ' If the before-update step fails, nothing is sent to the server and its reply is returned.
    Dim SRC As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync
    If SRC.Success Then
      Dim ItemProxy As New DLRefundProxy(Me.UseMaster, False)
      SRC = Await ItemProxy.UpdateDLRefundAsync(Me.ItemModel)

      If SRC.Success Then
        SRC = Await Me.AfterUpdateUserCodeAsync
      End If

      If SRC.Success Then
        ' Modified is cleared, and the lookup data updated, only after both the server update and
        ' the after-update step succeed.
        Me.Modified = False

        'Do this for the other view model side 
        Await Me.UpdateLKDataAsync(ItemProxy)
      End If

    End If

    Return SRC

  End Function


  Public Overrides Async Function SaveSyncDependants(SyncProxy As LedgerSyncProxy) As Task
    'The synchronisation flags should already be set.
    'Just save to local database and check for deletes and re-applies

    If Me.ItemModel.WasAddedOrModified Then
      ' Only the refund header fields are copied into a fresh model for local storage. Refund
      ' lines are not part of this save.
      Dim SaveModel As New DLRefundModel
      With SaveModel
        .TransID = Me.TransID
        .TransNo = Me.TransNo
        .TransDate = Me.TransDate
        .TransValue = Me.TransValue
        .Narrative = Me.Narrative
        .Debtor = Me.Debtor
        .InvoiceTransID = Me.InvoiceTransID
        .Status = Me.Status
        .CreatedBy = Me.CreatedBy
        .AuthorisedDate = Me.AuthorisedDate
        .AuthorisedBy = Me.AuthorisedBy
      End With

      Await SyncProxy.UpdateDLRefundToSyncAsync(True, SaveModel)

    ElseIf Me.ItemModel.WasDeleted Then
      Await SyncProxy.DeleteDLRefundToSyncAsync(True, Me.TransID)
    End If


  End Function
  Public Overrides Async Function UpdateLookupsAsync() As Task
    'Update the lookups
    If Me.m_Debtor_DebtorLK IsNot Nothing AndAlso (Me.m_Debtor_DebtorLK.ID = Me.Debtor) Then
      'Relationship Debtor to Debtor (Shared ViewModels) 
    Else
      ' The lookup is fetched again only when no debtor lookup is held or its ID differs from
      ' Debtor. On failure the previous lookup stays in place.
      Dim ItemReply = Await New DebtorProxy(Me.UseMaster, False).DebtorLookupItemAsync(Me.Debtor)
      If ItemReply.Success Then
        Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = ItemReply.Model}
        Me.RaisePropertyChanged("Debtor_DebtorLK")
        Me.RaisePropertyChanged("Debtor_DisplayName")

        Me.LookupPopulated("Debtor_DebtorLK")
      Else
        BaseViewModel.DisplayErrorMessage("Lookup Debtor", ItemReply.ErrorContext, Nothing)
      End If
    End If

  End Function

  Public Overrides Async Function EnsureItemLoaded() As Task(Of ServerReplyContext)

    Return Await Me.EnsureItemLoadedAsync()
  End Function

End Class

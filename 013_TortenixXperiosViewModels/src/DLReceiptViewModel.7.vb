' Adds save and loading steps to the receipt view model. Saving runs the base before-update hook,
' sends ItemModel through a DLReceiptProxy, runs the after-update hook, then clears Modified and
' refreshes lookup data through that same proxy. Each step runs only when the previous reply
' succeeded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLReceiptViewModel


    ''' <summary>
    ''' Returns an already completed, empty reply without loading anything unless a derived class
    ''' overrides it.
    ''' </summary>
    Public Overridable Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overridable Overloads Async Function EnsureLookupsAruLoadedAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overloads Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' Any unsuccessful reply skips the remaining steps and is returned as is.
        Dim replyCtx As ServerReplyContext = Await MyBase.BeforeUpdateUserCodeAsync()

        If replyCtx.Success Then
            Dim dlReceiptProxy As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
            replyCtx = Await dlReceiptProxy.UpdateDLReceiptModelAsync(Me.ItemModel)

            If replyCtx.Success Then
                replyCtx = Await Me.AfterUpdateUserCodeAsync()

                If replyCtx.Success Then
                    ' Cleared only after both the proxy update and the after-update hook succeed,
                    ' so a failed save leaves the item marked modified.
                    Modified = False

                    ' The result of this refresh is not checked, so the returned reply still comes
                    ' from the after-update hook.
                    Await UpdateLKDataAsync(dlReceiptProxy)
                End If
            End If
        End If
        Return replyCtx
    End Function


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Await LoadLookupDataAsync()
        ' Set only after the base lookups finish loading, and the method returns True in every
        ' case.
        Me.LookupsLoaded = True
        Return True
    End Function

    ''' <summary>
    ''' The receipt's lookups are its ledger's (ContactLedgerViewModel reads them from the parent
    ''' collection); the base loads the common ones.
    ''' </summary>
    Private Async Function LoadLookupDataAsync() As Task
        Await MyBase.LoadLookupsAsync()
    End Function

    Public Async Function EnsureLoadedAsync() As Task(Of ServerReplyContext)
        ' Goes through the overridable method, so any override also applies here.
        Return Await EnsureItemLoadedAsync()
    End Function

    Public Async Function EnsureCardTransactionLoadedAsync() As Task
        Await EnsureCardTransaction_CardTransactionLKLoadedAsync()
    End Function

    Public Async Function EnsureDebtorLoadedAsync() As Task
        Await EnsureDebtor_DebtorLKLoadedAsync()
    End Function
End Class

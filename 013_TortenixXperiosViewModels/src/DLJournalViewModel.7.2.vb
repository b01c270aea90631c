' Loads, reloads and saves one journal item through the data proxy. SaveItemToServerAsync runs
' three steps in a fixed order: the before-update hook, the proxy update of ItemModel, then the
' after-update hook. It stops at the first reply that is not successful and returns that reply.
' Only when all three succeed does it clear Modified and refresh lookup data through the same
' proxy.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.ViewModels

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel
    ''' <summary>
    ''' The base result is awaited but not used, so LookupsLoaded is set and True is returned in
    ''' every case.
    ''' </summary>
    Public Overrides Async Function CheckLookupsLoadedAsync() As Task(Of Boolean)
        Await MyBase.CheckLookupsLoadedAsync
        LookupsLoaded = True
        Return True
    End Function

    ''' <summary>
    ''' The new item gets this item's UseMaster, Parent and ParentLK and is marked IsAdd, so it is
    ''' created as an addition under the same parent.
    ''' </summary>
    Public Overrides Function CreateItemViewModelInstance() As ItemViewModel
        Return New DLJournalViewModel() With {.UseMaster = UseMaster, .IsAdd = True, .Parent = Parent, .ParentLK = ParentLK}
    End Function

    Public Async Function LoadItemAsync() As Task(Of ServerReplyContext)
        Return Await EnsureItemLoadedAsync()
    End Function


    ''' <summary>
    ''' Fetches by the current TransID and passes the caller's reply context through to
    ''' GetItemAsync.
    ''' </summary>
    Public Async Function ReloadItemAsync(replyContext As ServerReplyContext) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(TransID, replyContext)
    End Function

    Public Overrides Async Function SaveItemToServerAsync() As Task(Of ServerReplyContext)
        Dim sR As ServerReplyContext
        sR = Await BeforeUpdateUserCodeAsync()
        If Not sR.Success Then
            Return sR
        End If
        Dim prox As New DLJournalProxy(UseMaster, False)
        sR = Await prox.UpdateDLJournalAsync(ItemModel)
        If Not sR.Success Then
            Return sR
        End If
        sR = Await AfterUpdateUserCodeAsync()
        If Not sR.Success Then
            Return sR
        End If
        ' Because this runs only after all three steps succeed, a failed save leaves the item
        ' marked as modified.
        MyBase.Modified = False
        ' Any result from the lookup refresh is not checked; the after-update reply is what gets
        ' returned.
        Await UpdateLKDataAsync(prox)
        Return sR
    End Function

End Class

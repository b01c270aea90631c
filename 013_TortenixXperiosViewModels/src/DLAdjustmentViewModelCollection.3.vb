' Fetches DLAdjustment models from the server filtered by an authorising user or a VAT code,
' builds a view model for each, and refreshes this collection's list notifications. Each public
' fetch passes the proxy reply to LoadListAsync, then loads lookups unless this collection is a
' dependency view model, and returns the raw reply so callers can check Success.
Partial Public Class DLAdjustmentViewModelCollection

    Async Function GetItemsByAuthorisedByAsync( _
                        AuthorisedBy As System.Guid, _
                         Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.DLAdjustmentModel))

        Dim ServerReply = Await New DataProxy.DLAdjustmentProxy(Me.UseMaster, False).GetDLAdjustmentModelListByAuthorisedByAsync(AuthorisedBy)
        ' ClearList defaults to False here, so by default new results are appended to the existing
        ' items.
        Await LoadListAsync(ServerReply, ClearList)

        ' This runs even when the reply failed.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    Async Function GetItemsByVATCodeAsync( _
                       VATCode As System.Guid, _
                        Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.DLAdjustmentModel))

        Dim ServerReply = Await New DataProxy.DLAdjustmentProxy(Me.UseMaster, False).GetDLAdjustmentModelListByVATCodeAsync(VATCode)
        Await LoadListAsync(ServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Models.DLAdjustmentModel), Optional ClearList As Boolean = True) As Task
        ' A failed reply leaves VmList untouched and raises no change notifications.
        If ServerReply.Success = True Then
            If ClearList = True Then Me.VmList.Clear()

            For Each M In ServerReply.ModelList
                ' Each view model gets this collection as its parent and is initialised one at a
                ' time, in reply order.
                Await New DLAdjustmentViewModel(Me, True, M, Nothing, False).InitialiseDataloadAsync()
            Next
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

    End Function

End Class

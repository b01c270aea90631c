' Saves a group equipment order through its proxy, wrapped by before- and after-update hooks, then
' pushes a copy of the record to a sync target through the same proxy. SaveDataAsync runs the
' before-hook, the update, the after-hook, clears Modified, and finally calls UpdateLKDataAsync.
' LoadLookupsAsync fills the equipment and VAT code lookup lists once per instance, raising
' property changes so that bound lookup properties refresh. EnsureItemLoadedAsync fetches the item
' only when none is held.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class GroupEquipmentOrderViewModel
#Region "Override CRUD CODE"
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Each step runs only if the previous reply succeeded, and the first failing reply is
        ' returned. For example, a failed before-hook means no server update, and Modified stays
        ' set.
        Dim Result = Await BeforeUpdateUserCodeAsync()
        If Result.Success Then
            Dim GroupEquipmentOrderProxy = New GroupEquipmentOrderProxy(UseMaster, False)
            Result = Await GroupEquipmentOrderProxy.UpdateGroupEquipmentOrderModelAsync(ItemModel)

            If Result.Success Then

                Result = Await AfterUpdateUserCodeAsync()

                If Result.Success Then
                    ' Modified is cleared only after both the update and the after-hook succeed.
                    Modified = False
                    ' The sync outcome is not checked, so the returned Result reflects only the
                    ' save.
                    Await UpdateLKDataAsync(GroupEquipmentOrderProxy)
                End If
            End If
        End If
        Return Result
    End Function
    Public Async Function UpdateLKDataAsync(GroupEquipmentOrderProxy As GroupEquipmentOrderProxy) As Task

        ' An added or modified item sends a full model copied from this view model's properties. A
        ' deleted item sends only its key, and an unchanged item sends nothing.
        If ItemModel.WasAddedOrModified() Then
            Await GroupEquipmentOrderProxy.UpdateGroupEquipmentOrderToSyncAsync(True, New GroupEquipmentOrderModel() With {
                    .GroupEquipmentOrder = Me.GroupEquipmentOrder,
                    .GroupMemberID = Me.GroupMemberID,
                    .GroupEquipment = Me.GroupEquipment,
                    .OrderDate = Me.OrderDate,
                    .Size = Me.Size,
                    .Qty = Me.Qty,
                    .GoodsValue = Me.GoodsValue,
                    .VATCode = Me.VATCode,
                    .InvoiceTransID = Me.InvoiceTransID
                        })
        ElseIf ItemModel.WasDeleted() Then
            Await GroupEquipmentOrderProxy.DeleteGroupEquipmentOrderToSyncAsync(True, Me.GroupEquipmentOrder)
        End If

    End Function


#End Region



    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not LookupsLoaded Then
            ' The flag is set before any await, so a second call made during loading skips the
            ' fetch but still runs LoadLookupsCompletedAsync.
            LookupsLoaded = True
            Dim GroupEquipmentProxy As New GroupEquipmentProxy(UseMaster, False)

            ' ConfigureAwait(False) lets the code after this await, including the
            ' RaisePropertyChanged calls, continue off the caller's context.
            Dim result As ServerLKModelListReplyContext(Of LKGroupEquipmentModel) = Await GroupEquipmentProxy.GroupEquipmentLookupAsync("").ConfigureAwait(False)
            Dim modelList = New List(Of LKGroupEquipmentViewModel)
            If result.Success Then
                For Each model In result.ModelList
                    modelList.Add(New LKGroupEquipmentViewModel() With {
                                    .LKGroupEquipmentModel = model
                        })
                Next
                GroupEquipmentLK = modelList
            Else
                ' A failed lookup leaves an empty list, not Nothing.
                GroupEquipmentLK = New List(Of LKGroupEquipmentViewModel)
            End If

            RaisePropertyChanged(NameOf(AvailableGroupEquipmentLK))
            RaisePropertyChanged(NameOf(GroupEquipment_GroupEquipmentDsc))


            Dim VATCodeProxy As New VATCodeProxy(UseMaster, False)

            Dim resultVATCode As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await VATCodeProxy.VATCodeLookupAsync("").ConfigureAwait(False)
            Dim modelVATCodeList = New List(Of LKVATCodeViewModel)
            If resultVATCode.Success Then
                For Each model In resultVATCode.ModelList
                    modelVATCodeList.Add(New LKVATCodeViewModel() With {
                                    .LKVATCodeModel = model
                        })
                Next
                VATCodeLK = modelVATCodeList
            Else
                VATCodeLK = New List(Of LKVATCodeViewModel)
            End If

            RaisePropertyChanged(NameOf(AvailableVATCodeLK))
            RaisePropertyChanged(NameOf(VATCode_VATCodeDsc))


        End If

        ' This runs on every call, whether or not the lookups were fetched this time.
        Await LoadLookupsCompletedAsync()


        Return True
    End Function

#Region "COND LK LOAD"

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then
            ' An item that is already loaded is not fetched again.
            Return New ServerReplyContext()
        Else
            ' With no item held, the item is requested with argument 0.
            Return Await GetItemAsync(0)
        End If
    End Function

#End Region

#Region "CONTROLS"


#End Region

End Class

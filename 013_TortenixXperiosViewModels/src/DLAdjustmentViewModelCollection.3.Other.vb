Partial Public Class DLAdjustmentViewModelCollection

    Async Function LoadDependantListAsync(ItemList As List(Of Models.DLAdjustmentModel)) As Task
        For Each M In ItemList
            ' Deleted rows are ignored here. A server model that matches only a deleted row
            ' gets a new view model rather than reviving that row.
            Dim A = CType((From C In Me.VmList Where C.ItemModel.ItemRowState <> Models.ModelStateEnum.Deleted _
                    And C.ItemModel.Document = M.ItemKey).FirstOrDefault, DLAdjustmentViewModel)

            If A Is Nothing Then
                A = New DLAdjustmentViewModel(Me, True, M, Nothing, False)
            Else
                ' An existing match keeps its view model and takes the fresh server model, so
                ' no duplicate entry is added.
                A.ItemModel = M
            End If

            Await A.InitialiseDataloadAsync

            Await A.GetLinkedTablesAsync()
        Next
    End Function

    Overrides Async Function UpdateListAsync(Optional ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.Auto) As Task(Of Core.ServerReplyContext)
        Dim ServerReply As New Core.ServerReplyContext

        For Each VM In Me.VmList 'We must update the statements first
            If VM.G = Me.ParentStatementG Then
                ServerReply = Await VM.UpdateVmAsync()
                If ServerReply.Success = False Then Return ServerReply
            End If

        Next

        '------------------------------------------------------SEPERATION BETWEEN STATMENT AND ADJUSTMENTS---------------------------------------------------------------

        'CASE OF A VM BEEING DELETED

        Dim DelVms = (From A In Me.FilteredVmList Where A.ItemModel.ItemRowState = Models.ModelStateEnum.Deleted).ToList

        For Each VM1 In DelVms
            For Each VM In Me.VmList
                ' Rows with no latest transaction cannot refer to a row being deleted.
                If VM.LatestTransactionG Is Nothing Then Continue For

                ' Rows whose latest transaction is being deleted are saved before the
                ' adjustment list. The first failure stops the whole update.
                If VM1.ItemModel.ItemKey = VM.LatestTransactionG Then
                    ServerReply = Await VM.UpdateVmAsync()
                    If ServerReply.Success = False Then Return ServerReply
                End If

            Next
        Next


        ' CASE OF NON DELETED VM

        For Each VM In Me.FilteredVmList

            'Update other settlements linked to this one

            For Each VmChild In
                (From C In Me.FilteredVmList Where C.ItemModel.ItemRowState <> Models.ModelStateEnum.Deleted AndAlso
                        (C.ItemModel.LineKey = VM.ItemModel.ItemKey And C.ItemModel.Reference1 = Models.DLAdjustmentModel.SECONDARY_REF_ASSOCIATED_STATEMENT)).ToList

                ' Each child is a live row flagged as an associated statement whose LineKey is
                ' this row's ItemKey. The first failed save stops the update.
                ServerReply = Await VmChild.UpdateVmAsync(ObjectStateAction)
                If ServerReply.Success = False Then Return ServerReply
            Next

        Next


        'We return a.s.a.p. if the statements fail
        If ServerReply.Success = False Then Return ServerReply


        'if success then we need to update the lines
        Dim ProxyClass As New DataProxy.DLAdjustmentProxy(, Me.ExternalTransaction)

        ' If any row is Copied, the whole list goes through the dependant save. Otherwise the
        ' plain list save is used. Both send every row that is not Deleted.
        If Me.VmList.Where(Function(x) x.ItemModel.ItemRowState = Models.ModelStateEnum.Copied).Any = True Then

            ServerReply = Await ProxyClass.SaveDependantItemListAsync(Me.VmList.Where(Function(x) x.ItemModel.ItemRowState <> Models.ModelStateEnum.Deleted).Select(Function(y) y.ItemModel).ToList)
            If ServerReply.Success = True Then
                ' Deleted rows leave memory only after a successful save, so a failed save
                ' keeps them marked for the next attempt.
                Me.PurgeVMsOnRowState(Models.ModelStateEnum.Deleted)
            End If
        Else
            ServerReply = Await ProxyClass.SaveItemListAsync(Me.VmList.Where(Function(x) x.ItemModel.ItemRowState <> Models.ModelStateEnum.Deleted).Select(Function(y) y.ItemModel).ToList)
            If ServerReply.Success = True Then
                Me.PurgeVMsOnRowState(Models.ModelStateEnum.Deleted)
            End If

        End If

        Return ServerReply

    End Function

End Class

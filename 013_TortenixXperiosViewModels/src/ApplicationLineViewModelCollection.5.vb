' Loads application lines for one VAT code from the server into view models, merges dependant
' lists into existing view models, and saves changed records back. Loading goes through the proxy,
' then LoadListAsync, which rebuilds VmList and resets the current record. UpdateListAsync sends
' only the records that need updating, runs the after-update hooks for each item, then accepts
' changes and removes deleted items from VmList.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ApplicationLineViewModelCollection

    Public Async Function GetItemsByVATCodeAsync(ByVal VATCode As Guid,
                                                 Optional ByVal IncludeApplicationLineDependantsMask As Integer = 0) _
        As Task(Of ServerModelListReplyContext(Of ApplicationLineModel))

        Dim proxy = New ApplicationLineProxy(MyBase.UseMaster, False)
        Dim iServerReply = Await proxy _
                                 .GetApplicationLineModelListByVATCodeAsync(VATCode, IncludeApplicationLineDependantsMask)

        ' The list is cleared before loading, so this call replaces earlier results. Lookups load
        ' only for a collection that is not a dependency.
        Await Me.LoadListAsync(iServerReply, True)
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return iServerReply

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ApplicationLineModel),
                                          Optional ByVal ClearList As Boolean = True) As Task

        If ServerReply.Success = True Then

            If ClearList = True Then Me.VmList.Clear()

            For Each iItemModel In ServerReply.ModelList
                ' Each model gets a view model with this collection as its parent, and each one's
                ' data load is awaited in turn.
                Dim iVm = New ApplicationLineViewModel(Me, True, iItemModel, Nothing, True)
                Await iVm.InitialiseDataloadAsync()
            Next

            'Notify Property Change
            MyBase.RaisePropertyChanged(NameOf(VmList))
            MyBase.RaisePropertyChanged(NameOf(VmFilteredList))

        End If

        ' This runs even when the reply failed, so the current record is reset to the first item
        ' of whatever list remains.
        Me.RefreshCollectionList(SetCurrentRecordEnum.SetFirst)

    End Function


    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ApplicationLineModel)) As Task

        For Each iItem In ItemList
            ' Items are matched on ApplicationLine. If a match exists, its model is replaced in
            ' place; otherwise a new view model is built. When keys repeat, the first match wins.
            Dim iVM = Me.VmList.Where(Function(x) x.ItemModel.ApplicationLine = iItem.ApplicationLine).FirstOrDefault
            If iVM Is Nothing Then
                iVM = New ApplicationLineViewModel(Me, True, iItem, Nothing, True)
            Else
                iVM.ItemModel = iItem
            End If
            Await iVM.InitialiseDataloadAsync()
            Await iVM.GetLinkedTablesAsync()
        Next
        Me.RefreshCollectionList(SetCurrentRecordEnum.SetFirst)

    End Function

    Public Async Function UpdateListAsync(
            Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.ObjectStateActionAll) _
            As Task(Of ServerReplyContext)

        Dim iReply As New ServerReplyContext
        Dim iProxy As New ApplicationLineProxy(Me.UseMaster, False)
        ' Only items that have a model base and need updating for the given action are sent.
        Dim iList = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                                          x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(x) x.ItemModel).ToList
        If iList.Count > 0 Then
            iReply = Await iProxy.UpdateApplicationLineModelListAsync(iList)

            ' The Contains check limits the hooks to records that were just sent. The first
            ' failure returns at once, skipping the progress step and the accept step.
            For Each iItemVM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                                              x.ItemModelBase.WasAddedOrModifiedOrDeleted() AndAlso iList.Contains(x.ItemModel))
                'Update all lookups to point to correct records
                iReply = Await iItemVM.AfterUpdateUserCodeAsync()
                If iReply.Success = False Then Return iReply
            Next

            'Increment update progress
            If Me.ParentUpdateableViewModel IsNot Nothing Then Me.ParentUpdateableViewModel.UpdateProgress += 1
        End If

        'Wrap up
        For Each iItemVM In Me.VmList
            ' Every item runs this hook, even when nothing was sent. On failure the item's
            ' Modified flag is cleared before returning.
            iReply = Await iItemVM.AfterUpdateProcessUserCodeAsync()
            If iReply.Success = False Then
                iItemVM.Modified = False
                Return iReply
            End If
        Next

        'Accept changes
        For Each iItemVM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted() AndAlso iList.Contains(x.ItemModel)).ToList
            ' ToList takes a copy, so removing deleted items from VmList does not change the
            ' sequence being looped over.
            iItemVM.ItemModel.AcceptAllChanges()
            If iItemVM.ItemModel.ObjectState = ObjectStateEnum.Deleted Then Me.VmList.Remove(iItemVM)
        Next

        ' Holds the last reply assigned: from a hook, from the update, or the new context when
        ' neither ran.
        Return iReply

    End Function

End Class

Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports HtmlAgilityPack
Imports Microsoft.CodeAnalysis
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK.JsonModels

Partial Public Class BookingLineViewModelCollection

    Inherits ListBaseViewModelCollection(Of BookingLineViewModel)
    ''' <summary>
    ''' Overloaded. Load the object from the ItemModelList into the ViewModelList when called internally.
    ''' </summary>
    ''' <param name="ItemList">The List containing the ItemModels</param>
    ''' <returns>Does not return anything. Populates the VmList list. </returns>
    ''' <remarks></remarks>
    Public Async Function LoadDependantListAsync(ByVal ItemList As Generic.List(Of BookingLineModel)) As Task

        Dim ItemVm As BookingLineViewModel

        For Each item In ItemList
            ' Matching by BookingLineID keeps an existing view model instance and only replaces its model.
            ItemVm = (From Vm In VmList Where Vm.ItemModel.BookingLineID = item.BookingLineID).FirstOrDefault()
            If ItemVm Is Nothing Then
                ItemVm = New BookingLineViewModel(Me, True, item)
            Else
                ItemVm.ItemModel = item
            End If
            Await ItemVm.InitialiseDataloadAsync()
            Await ItemVm.GetLinkedTablesAsync()
        Next

    End Function

    Overloads Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        'Load the preliminary model list
        Dim SRC As New ServerReplyContext

        Dim ItemDataProxy As New BookingLineProxy(UseMaster, False)

        ' Only added, changed or deleted lines go into the single batch. With none, no server call
        ' is made.
        Dim modelList = (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(BookingLineViewModel) BookingLineViewModel.ItemModel).ToList()

        If modelList.Count > 0 Then

            SRC = Await ItemDataProxy.UpdateBookingLineModelListAsync(modelList)

            ' A failed batch returns before any follow-up step or removal.
            If Not SRC.Success Then Return SRC

            'Call a usercode function here when called internally. 
            For Each itemVm In (From x In VmList Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                SRC = Await itemVm.AfterUpdateUserCodeAsync()
                If Not SRC.Success Then Return SRC
            Next

            If Not RootViewModel Is Nothing Then
                ' Progress advances once per saved batch, not once per line.
                RootViewModel.UpdateProgress += 1
            End If

        End If

        ' Runs for every line, changed or not, even when no batch was sent. The first failure
        ' clears that line's Modified flag and returns, so later lines are skipped and deleted
        ' lines stay in the list.
        For Each itemVm In VmList
            SRC = Await itemVm.AfterUpdateProcessUserCodeAsync()
            If Not SRC.Success Then
                itemVm.Modified = False
                Return SRC
            End If

        Next

        'Remove Deleted Vms
        For Each ItemVm In (From x As BookingLineViewModel In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasDeleted()).ToList()
            ItemVm.ItemModel.AcceptAllChanges()
            If ItemVm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                ' Removing inside the loop works because it walks a ToList copy, not VmList
                ' itself. Only lines still Deleted after AcceptAllChanges are dropped.
                VmList.Remove(ItemVm)
            End If
        Next

        ' Holds the reply of the last step run, or a new ServerReplyContext when the list is
        ' empty.
        Return SRC
    End Function

End Class

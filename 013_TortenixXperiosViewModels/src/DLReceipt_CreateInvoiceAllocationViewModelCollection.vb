' Holds the list of invoice-allocation item view models, loads it from the server and links it to
' its parent view models. GetItemsAsync fetches allocations for a card transaction and payment
' schedule through DLReceiptProxy. LoadListAsync then rebuilds VmList, with each item adding
' itself in its constructor, and moves to the first record.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class DLReceipt_CreateInvoiceAllocationViewModelCollection
    Inherits ListBaseViewModelCollection(Of DLReceipt_CreateInvoiceAllocationViewModel)

'DLReceipt_CreateInvoiceAllocationViewModelCollection Methods
    Public Sub New()
    End Sub
    
    ''' <summary>
    ''' The list hangs directly off a container with no updateable parent, so it is not a dependency
    ''' view model.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
    
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    
        InitialiseViewModel()
        DefineMenuToolBar()
    
    End Sub
    
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
    
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' ParentViewModel defaults to the updateable parent when none is given.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    
        InitialiseViewModel()
        DefineMenuToolBar()
    
    End Sub
    
    Public Function Add(ByVal DLReceipt_CreateInvoiceAllocationModel As DLReceipt_CreateInvoiceAllocationModel) As DLReceipt_CreateInvoiceAllocationViewModel
        ' The new item adds itself to VmList in its constructor, so the returned view model is
        ' already in the list.
        Return (New DLReceipt_CreateInvoiceAllocationViewModel(Me, True) With {.ItemModel = DLReceipt_CreateInvoiceAllocationModel})
    End Function
    
    Public Async Function GetItemsAsync(ByVal CardTransaction As Guid, ByVal PaymentSchedule As Guid) As Task(Of ServerModelListReplyContext(Of DLReceipt_CreateInvoiceAllocationModel))
        ' The reply is loaded into the list and then returned so callers can check its Success.
        Dim ServerReply As ServerModelListReplyContext(Of DLReceipt_CreateInvoiceAllocationModel) = Await (New DLReceiptProxy(UseMaster, False)).CreateInvoiceAllocationAsync(CardTransaction, PaymentSchedule)
    
        Await LoadListAsync(ServerReply)
    
        Return ServerReply
    End Function
    
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of DLReceipt_CreateInvoiceAllocationModel)) As Task
        ' The list is cleared only on a successful reply; otherwise the existing items stay and
        ' any models in the reply are appended after them.
        If ServerReply.Success Then VmList.Clear()
    
        For Each ItemModel In ServerReply.ModelList
            ' Each item's data load is awaited in turn, so items are built one by one in the order
            ' the server returned them.
            Await (New DLReceipt_CreateInvoiceAllocationViewModel(Me, True) With {.ItemModel = ItemModel}).InitialiseDataloadAsync()
        Next
    
        RaisePropertyChanged("vmList")
    
        ' Once the list is rebuilt, the current record is set to the first entry.
        RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)
    
    End Function
    
End Class

' Holds the dashboard wallet rows of one debtor as view models. GetItemsAsync fetches the rows
' through the invoice proxy and hands the reply to LoadListAsync. On a successful reply,
' LoadListAsync clears the list, builds a view model for each model and initialises it, then
' raises a change notice. The current record is reset to the first record after every load,
' whether or not the reply succeeded.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class DLInvoice_SelectDashboardWalletByDebtorViewModelCollection
    Inherits ListBaseViewModelCollection(Of DLInvoice_SelectDashboardWalletByDebtorViewModel)

#Region "Constructors"
    Public Sub New()
        Call MyBase.New()
    End Sub

    ''' <summary>
    ''' Used for a top-level collection: it has no updateable parent and is not a dependency view
    ''' model.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Call InitialiseViewModel()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, the updateable parent also serves as
        ' ParentViewModel.
        If (ParentViewModel Is Nothing) Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        Call InitialiseViewModel()
    End Sub
#End Region

#Region "Public Functions"
    Public Function Add(ByVal DLInvoice_SelectDashboardWalletByDebtorModel As DLInvoice_SelectDashboardWalletByDebtorModel) As DLInvoice_SelectDashboardWalletByDebtorViewModel

        ' Builds the item the same way LoadListAsync does, but without awaiting
        ' InitialiseDataloadAsync.
        Return New DLInvoice_SelectDashboardWalletByDebtorViewModel(Me, True) With {.ItemModel = DLInvoice_SelectDashboardWalletByDebtorModel}
    End Function

    ''' <summary>
    ''' Populates the collection with the dashboard wallet items of the given debtor.
    ''' </summary>
    ''' <param name="Debtor"></param>
    ''' <returns></returns>
    Public Async Function GetItemsAsync(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoice_SelectDashboardWalletByDebtorModel))

        ' The full server reply is returned to the caller, so a failed fetch can be seen through
        ' it.
        Dim ServerReply As ServerModelListReplyContext(Of DLInvoice_SelectDashboardWalletByDebtorModel) = Await New DLInvoiceProxy(UseMaster, False).SelectDashboardWalletByDebtorAsync(Debtor)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    ''' <summary>
    ''' Loads the empty viewmodel data models with values from the server.
    ''' </summary>
    ''' <param name="ServerReply"></param>
    ''' <returns></returns>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of DLInvoice_SelectDashboardWalletByDebtorModel)) As Task

        ' On a failed reply the existing items are kept, not cleared.
        If (ServerReply.Success = True) Then
            VmList.Clear()
            For Each DLInvoice_SelectDashboardWalletByDebtorModel As DLInvoice_SelectDashboardWalletByDebtorModel In ServerReply.ModelList
                ' Each item's data load is awaited in turn, so items are initialised one at a time
                ' in the order the server sent them.
                Await (New DLInvoice_SelectDashboardWalletByDebtorViewModel(Me, True) With {.ItemModel = DLInvoice_SelectDashboardWalletByDebtorModel}).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' Runs even after a failed reply, which moves the current record back to the first item.
        Call RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)
    End Function
#End Region

End Class

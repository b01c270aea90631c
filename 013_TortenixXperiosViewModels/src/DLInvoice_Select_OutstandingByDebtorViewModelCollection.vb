' Loads the outstanding invoices of one debtor from the server and holds one view model per
' returned row. GetItemsAsync asks DLInvoiceProxy for the debtor's rows, then LoadListAsync
' rebuilds VmList from the reply and points the current record at the first entry. Each wiring
' constructor sets the parent links before calling InitialiseViewModel and then DefineMenuToolBar.
Imports Tortenix.Core.Collections
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core


Public Class DLInvoice_Select_OutstandingByDebtorViewModelCollection
    Inherits ListBaseViewModelCollection(Of DLInvoice_Select_OutstandingByDebtorViewModel)

    Public Sub New()
        MyBase.New()  
    End Sub

    ''' <summary>
    ''' This sub new is used when creating a StandAlone ViewModel (ie: If it is within a dialog)
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        ' Standalone use leaves both parent links empty and marks the collection as not a
        ' dependency, so it hangs only off the container.
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub


    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is passed, the updateable parent also serves as the
        ' general parent.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub


    Public Overloads Function Add(DLInvoice_Select_OutstandingByDebtorModel As DLInvoice_Select_OutstandingByDebtorModel) As DLInvoice_Select_OutstandingByDebtorViewModel 
        Return New DLInvoice_Select_OutstandingByDebtorViewModel(Me, True) With {.ItemModel = DLInvoice_Select_OutstandingByDebtorModel}
    End Function


    Public Async Function GetItemsAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoice_Select_OutstandingByDebtorModel))
        Dim ServerReply = Await (New DLInvoiceProxy(UseMaster, False)).Select_OutstandingByDebtorAsync(Debtor)

        ' The reply is returned even on failure, so callers can inspect Success themselves.
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of DLInvoice_Select_OutstandingByDebtorModel)) As Task
        ' On failure VmList is left untouched, so the earlier rows stay visible.
        If ServerReply.Success = True Then
            ' Clear the list as I will be recreating all view models
            VmList.Clear()

            For Each Model As DLInvoice_Select_OutstandingByDebtorModel In ServerReply.ModelList
                Await (New DLInvoice_Select_OutstandingByDebtorViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")
        End If

        ' This runs whether or not the load succeeded, so the current record is always reset to
        ' the first entry.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function
    End Class

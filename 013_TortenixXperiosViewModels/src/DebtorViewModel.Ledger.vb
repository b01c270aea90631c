Imports Tortenix.Xperios.Core

''' <summary>
''' The debtor as a ledger document opens it (DLInvoiceViewModel.InitialiseDebtorViewModelAsync).
''' </summary>
Partial Public Class DebtorViewModel

    ''' <summary>
    ''' A debtor shown with a ledger document: syncChildModel (the document) is its parent and
    ''' gives its root, and it is shown in syncContainerViewModel, the container the document is
    ''' shown in; syncParentUpdateableViewModel (the document's own parent) gives the root when the
    ''' document has none yet.
    ''' </summary>
    Public Sub New(IncludeContact As Boolean, syncParentUpdateableViewModel As IUpdateableViewModel, syncContainerViewModel As IContainerViewModel, syncChildModel As IUpdateableViewModel, ComplexViewModel As Boolean)
        Me.New(IncludeContact, If(syncChildModel.RootViewModel, syncParentUpdateableViewModel?.RootViewModel), syncChildModel, ComplexViewModel)
        If syncContainerViewModel IsNot Nothing Then SetDisplayContainerViewModel(syncContainerViewModel)
    End Sub

End Class

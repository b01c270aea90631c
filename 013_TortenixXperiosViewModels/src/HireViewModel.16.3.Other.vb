Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel

' Lines of another version moved out of HireViewModel.16.3.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    ''' <summary>
    ''' This method ensures that the LK is loaded.
    ''' It ensures that it only loads when needed and keeps it thread safe.
    ''' </summary>
    Public Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        ' Term1InvoiceLineID is the key to ensure, and each loaded item is matched on its ID. No
        ' pre-load step is used, so only LoadTerm1InvoiceLineID_DLInvoiceLineLKAsync fetches the
        ' line.
        Await Me.EnsureLookupLoadedAsync(Of Guid?)(
            EnsureValueChooser:=Function() Term1InvoiceLineID,
            FindViewModelPredicate:=Function(x) DirectCast(x, LKDLInvoiceLineViewModel).ID,
            PreLoadLookup:=Nothing,
            LoadLookup:=Function() LoadTerm1InvoiceLineID_DLInvoiceLineLKAsync()
        )
    End Function

End Class

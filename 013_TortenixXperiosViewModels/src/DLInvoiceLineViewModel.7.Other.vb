Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client

Partial Public Class DLInvoiceLineViewModel
    ''' <summary>
    ''' Ensures that a SubsidyTransLineID_DLInvoiceLineLK model is loaded.
    ''' </summary>
    Public Function EnsureSubsidyTransLineID_DLInvoiceLineLKLoadedAsync() As Task
        ' The key is rebuilt from SubsidyTransLineID on every call, so a changed ID is used the
        ' next time this runs. SubsidyTransLineID_TransID reads only the lookup this fills, so
        ' read it after awaiting this task.
        Return EnsureLookupItem(ot:=SubsidyTransLineID_DLInvoiceLineLK,
                                key:=LKDLInvoiceLineViewModelKey.FromDataModelDLInvoiceLine(SubsidyTransLineID),
                                newModel:=AddressOf NewLKDLInvoiceLineViewModel)
    End Function

End Class

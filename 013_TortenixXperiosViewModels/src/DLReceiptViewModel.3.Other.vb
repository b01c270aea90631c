Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DLReceiptViewModel
        ' This copies into the existing lookup model instead of replacing the reference. It relies
        ' on LKViewModel and its LKDLReceiptModel already existing, which InitLookupViewModel
        ' provides.
        Me.LKViewModel.LKDLReceiptModel.CopyFrom(DLReceiptProxy.LKDLReceiptModel)
        ' The copy above is synchronous. Awaiting a completed task returns at once and only keeps
        ' the Task-returning signature.
        Await Task.CompletedTask

End Class

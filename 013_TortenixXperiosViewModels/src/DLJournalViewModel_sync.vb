' Sends this journal's pending change to a sync provider. An added or modified item is copied
' field by field into a new DLJournalModel and sent as an update. A deleted item is sent by
' TransID alone. The added-or-modified flag is checked first, and an item with neither flag sends
' nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class DLJournalViewModel

    Private Async Function SyncToServerAsync(serverSyncProvider As ServerSyncProvider) As Task
        If ItemModel.WasAddedOrModified Then
            ' The values come from this view model's properties, not from ItemModel itself.
            Dim item As New DLJournalModel() With {
                .TransID = TransID,
                .TransNo = TransNo,
                .TransDate = TransDate,
                .Debtor = Debtor,
                .TransValue = TransValue,
                .Narrative = Narrative,
                .AcademicYear = AcademicYear,
                .AcademicYearTerm = AcademicYearTerm,
                .InvoiceTransID = InvoiceTransID
            }
            Await serverSyncProvider.UpdateDLJournalToSyncAsync(True, item)
        ElseIf ItemModel.WasDeleted Then
            Await serverSyncProvider.DeleteDLJournalToSyncAsync(True, TransID)
        End If

    End Function

End Class

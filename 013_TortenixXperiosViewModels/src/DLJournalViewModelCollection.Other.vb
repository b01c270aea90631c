Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLJournalViewModelCollection
      ' An existing item is matched on the LedgerCode of its lookup model. A match has its
      ' ItemModel replaced in place rather than being rebuilt, so references to that view model
      ' stay valid.
      DLJournalViewModel = CType(VmList.Where(Function(a) CType(a, DLJournalViewModel).LKDLJournalModel.LedgerCode = DLJournalModel.LedgerCode).FirstOrDefault(), DLJournalViewModel)

        If Not ClearList AndAlso VmList.Any(Function(a) DirectCast(a, DLJournalViewModel).LKDLJournalModel.LedgerCode = LKDLJournalModel.LedgerCode) Then Continue For
        If Not ClearList AndAlso VmList.Any(Function(a) DirectCast(a, DLJournalViewModel).LKDLJournalModel.LedgerCode = LKDLJournalModel.LedgerCode) Then Continue For
        If Not ClearList AndAlso VmList.Any(Function(a) DirectCast(a, DLJournalViewModel).LKDLJournalModel.LedgerCode = LKDLJournalModel.LedgerCode) Then Continue For
        ' When appending (ClearList False), entries whose LedgerCode is already in VmList are
        ' skipped, so repeating a load does not duplicate rows. When the list was just cleared,
        ' no check runs and every entry in the reply is kept. DirectCast throws if VmList holds
        ' an item of another type.
        If Not ClearList AndAlso VmList.Any(Function(a) DirectCast(a, DLJournalViewModel).LKDLJournalModel.LedgerCode = LKDLJournalModel.LedgerCode) Then Continue For
End Class

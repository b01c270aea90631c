' Sends the debtor card's changes to sync through the given proxy: an added or modified record is
' copied into a new sync model and sent as an update, a deleted one is sent as a delete by debtor,
' and an unchanged one sends nothing.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels

Partial Public Class DebtorViewModel
    Inherits RecordCardBaseViewModel(Of DebtorModel)
    Implements IContactTypeViewModel

    Public Async Function UpdateLKData(ByVal DebtorProxy As DebtorProxy) As Task

        ' Added-or-modified is tested first, so a record reporting both states is sent as an
        ' update, not a delete.
        If Me.ItemModel.WasAddedOrModified() Then
            Dim p As New syncDebtorModel
            p.Debtor = Me.Debtor

            p.AccountNo = Me.AccountNo
            p.DebtorStatus = Me.DebtorStatus
            p.DebtAllowance = Me.DebtAllowance
            p.DebtAllowanceDate = Me.DebtAllowanceDate
            p.DebtAllowanceNotes = Me.DebtAllowanceNotes
            'Direct debit
            p.DDStartDate = Me.DDStartDate
            p.DDSortCode = Me.DDSortCode
            p.DDAccountNo = Me.DDAccountNo
            p.DDAccountName = Me.DDAccountName
            p.DDAmount = Me.DDAmount
            p.DDRef = Me.DDRef
            p.GiftAidAgreementDate = Me.GiftAidAgreementDate

            p.Archive = Me.Archive
            p.ArchivedDate = Me.ArchivedDate


            Await DebtorProxy.UpdateDebtorToSyncAsync(True, p, False)
        ElseIf Me.ItemModel.WasDeleted() Then
            Await DebtorProxy.DeleteDebtorToSyncAsync(True, Me.Debtor, False)
        End If
    End Function

    ''' <summary>
    ''' Fetches no lookups; it only sets the loaded flag and returns True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function

End Class

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class ContactLedgerViewModelCollection

    ' Invoice Transactions
    Public Async Function GetLookupTransactionsByPaymentScheduleAsync(ByVal PaymentScheduleViewModel As PaymentScheduleViewModel) As Task(Of ServerReplyContext)
        ' The loaded flag lets repeated calls for the same schedule return an empty reply without
        ' contacting the server.
        If PaymentScheduleViewModel.InvoicesForPaymentScheduleLoaded = True Then Return New ServerReplyContext

        Using server As New DLInvoiceProxy
            Dim reply As ServerLKModelListReplyContext(Of LKDLInvoiceModel)
            reply = Await server.DLInvoiceLookupByPaymentScheduleAsync(PaymentScheduleViewModel.PaymentSchedule)
            ' On failure this returns before the flag below is set, so a later call for this
            ' schedule tries the lookup again.
            If Not reply.Success Then Return reply.ToServerReplyContext

            For Each DLInvoiceStub In reply.ModelList
                ' Entries whose Identity is already listed are skipped, so overlapping lookups
                ' never add a second view model for the same transaction.
                If Not VmList.Any(Of IContactLedgerViewModel)(Function(vm) vm.Identity = DLInvoiceStub.Identity) Then
                    Dim dlInvoiceVmStub As New DLInvoiceViewModel(Me,
                                                                        IsNew:=True,
                                                                        Collection:=Nothing,
                                                                        LKDLInvoiceViewModel:=New LKDLInvoiceViewModel With {.LKDLInvoiceModel = DLInvoiceStub},
                                                                        IsExisting:=False) With {
                    .ShowDebtor = False,
                    .PaymentScheduleLoaded = True
                 }
                End If
            Next
        End Using

        ' Mark this payment schedule's invoices as loaded
        PaymentScheduleViewModel.InvoicesForPaymentScheduleLoaded = True

        ' Totals are recalculated only after the new entries exist, so they include this
        ' schedule's invoices.
        Call RefreshDebtorSummaryValues()

        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupInvoiceByTransIDAsync(ByVal TransID As Guid) As Task(Of ServerReplyContext)
        ' Once DebtorInvoicesLoaded is true, the server lookup is skipped, but the list refresh
        ' below still runs.
        If DebtorInvoicesLoaded = False Then

            Using server As New DLInvoiceProxy
                Dim reply As ServerLKModelReplyContext(Of LKDLInvoiceModel)
                reply = Await server.DLInvoiceLookupItemAsync(TransID)
                If Not reply.Success Then Return reply.ToServerReplyContext

                If Not VmList.Any(Of IContactLedgerViewModel)(Function(vm) vm.Identity = reply.Model.Identity) Then
                    Dim dlInvoiceVmStub As New DLInvoiceViewModel(Me,
                                                                        IsNew:=True,
                                                                        Collection:=Nothing,
                                                                        LKDLInvoiceViewModel:=New LKDLInvoiceViewModel With {.LKDLInvoiceModel = reply.Model},
                                                                        IsExisting:=False) With {
                    .ShowDebtor = False
                 }
                End If
            End Using

            Call RefreshDebtorSummaryValues()
            Call RaisePropertyChanged("ShowAllInvoices_Visible")

            ' This is set only after a successful lookup, because a failed reply returns early and
            ' leaves the flag false.
            DebtorInvoicesLoaded = True
        End If

        Call Me.RefreshCollectionList(SetCurrentRecordEnum.Current)

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' No loaded flag guards this lookup, so every call queries the server and relies on the
    ''' identity check to avoid duplicates.
    ''' </summary>
    Public Async Function GetLookupInvoiceByStatusAsync(ByVal Status As DLInvoiceModel.StatusEnum) As Task(Of ServerReplyContext)
        Using server As New DLInvoiceProxy
            Dim reply As ServerLKModelListReplyContext(Of LKDLInvoiceModel)
            ' The status is sent as its enum member name, so renaming a member changes the text
            ' the server receives.
            reply = Await server.DLInvoiceLookupByStatusAsync(Status.ToString)
            If Not reply.Success Then Return reply.ToServerReplyContext

            For Each DLInvoiceStub In reply.ModelList
                If Not VmList.Any(Of IContactLedgerViewModel)(Function(vm) vm.Identity = DLInvoiceStub.Identity) Then
                    Dim dlInvoiceVmStub As New DLInvoiceViewModel(Me,
                                                                           IsNew:=True,
                                                                           Collection:=Nothing,
                                                                           LKDLInvoiceViewModel:=New LKDLInvoiceViewModel With {.LKDLInvoiceModel = DLInvoiceStub},
                                                                           IsExisting:=False) With {
                    .ShowDebtor = True
                 }
                End If
            Next
        End Using

        Call RefreshDebtorSummaryValues()
        Call RaisePropertyChanged("ShowAllInvoices_Visible")
        Call Me.RefreshCollectionList(SetCurrentRecordEnum.Current)

        Return New ServerReplyContext()
    End Function

    ' Credit Transactions
    Public Async Function GetLookupCreditByTransIDAsync(ByVal TransID As Guid) As Task(Of ServerReplyContext)
        ' This lookup is gated by AllTransactionsForDebtorLoaded, which this method never sets.
        If AllTransactionsForDebtorLoaded = False Then

            Using server As New DLAdjustmentProxy
                Dim reply As ServerLKModelReplyContext(Of LKDLAdjustmentModel)
                reply = Await server.DLAdjustmentLookupItemAsync(TransID)
                If Not reply.Success Then Return reply.ToServerReplyContext

                If Not VmList.Any(Of IContactLedgerViewModel)(Function(vm) vm.Identity = reply.Model.Identity) Then
                    Dim dlAdjustmentVmStub As New DLAdjustmentViewModel(Me,
                                                               IsNew:=True,
                                                               Collection:=Nothing,
                                                               LKDLAdjustmentViewModel:=New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = reply.Model},
                                                               IsExisting:=False)
                End If
            End Using
        End If

        Call Me.RefreshCollectionList(SetCurrentRecordEnum.Current)

        Return New ServerReplyContext
    End Function

    Public Async Function DLInvoiceLookupByOptionAsync(ByVal InvoiceOption As DLInvoiceModel.InvoiceOptionEnum, ByVal InvoiceFilter As String, ByVal FromDate As Date, ByVal ToDate As Date) As Task(Of ServerReplyContext)
        Dim uow As New DLInvoiceProxy
        Dim reply As ServerLKModelListReplyContext(Of LKDLInvoiceModel)
        reply = Await uow.DLInvoiceLookupByOptionsync(InvoiceOption, InvoiceFilter, FromDate, ToDate)
        ' The server reply is returned as is, and the list is left untouched on failure because
        ' clearing happens only after success.
        If Not reply.Success Then Return reply

        ' Unlike the other lookups, this one replaces the whole list, so the loop below adds every
        ' returned entry without an identity check.
        Me.VmList.Clear()

        ' Lookups finish loading before any view model is built from the reply.
        Dim LoadLookupsTask As Task(Of Boolean) = Me.LoadLookupsAsync
        Dim IsLookupsLoaded As Boolean = Await LoadLookupsTask

        For Each dlInvoiceModel In reply.ModelList
            Dim dlInvoiceVmStub As New DLInvoiceViewModel(Me,
                                                                    IsNew:=True,
                                                                    Collection:=Nothing,
                                                                    LKDLInvoiceViewModel:=New LKDLInvoiceViewModel With {.LKDLInvoiceModel = dlInvoiceModel},
                                                                    IsExisting:=False) With {
                .ShowDebtor = True
            }
        Next

        Call Me.RefreshCollectionList(SetCurrentRecordEnum.Current)

        ' The list is refreshed before the totals are recalculated from the replaced entries.
        Call Me.RefreshDebtorSummaryValues


        Return reply
    End Function

End Class

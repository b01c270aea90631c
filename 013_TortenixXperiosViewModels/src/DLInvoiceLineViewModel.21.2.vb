' Adds display helpers and setup behaviour to an invoice line view model. The formatted properties
' read values from the linked DLInvoiceViewModel and turn them into currency, date or text for
' binding. SetDefaults fills the VAT, service type and ledger fields from the first entry of each
' lookup list, and RefreshToolBar picks which object rebuilds the toolbar according to UseAs.
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.XperiosCommandProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel





































    Public ReadOnly Property OutstandingAmount_Formatted As String
        Get
            ' Uses the current culture's currency format, so a TransValue of 100 and a PaidValue
            ' of 40 show as 60 in that currency.
            Return String.Format("{0:c}", DLInvoiceViewModel.TransValue - DLInvoiceViewModel.PaidValue)
        End Get
    End Property


























    Public ReadOnly Property InvoiceTransDate_Formatted As String
        Get
            ' With no linked invoice, the null-conditional passes Nothing, which String.Format
            ' renders as an empty string.
            Return String.Format("{0:dd-MMM-yy}", DLInvoiceViewModel?.TransDate)

        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Formatted As String
        Get
            ' Returns blank rather than converting a missing invoice number.
            If DLInvoiceViewModel Is Nothing Then
                Return ""
            End If
            Return CStr(DLInvoiceViewModel.TransNo)

        End Get
    End Property







#Disable Warning BC42105
#Disable Warning BC42106


#Enable Warning BC42105
#Enable Warning BC42106
    ''' <summary>
    ''' Checks run in order (VAT, service type, ledger), and it returns False at the first empty
    ''' list, so the fields after that one are never set.
    ''' </summary>
    Public Overrides Function SetDefaults() As Boolean
        If AvailableVATCodeLK.Count = 0 Then
            DisplayErrorMessage("Add New Invoice", "Before creating an invoice you must first create at least one VAT Code")
            Return False
        End If
        VATCode = AvailableVATCodeLK.FirstOrDefault.ID
        VATRate = AvailableVATCodeLK.FirstOrDefault.VATRate
        ' Notifies the lookup-bound property names so the bound selections pick up the new IDs.
        RaisePropertyChanged("VATCode_VATCodeLK")

        If AvailableServiceTypeLK.Count = 0 Then
            DisplayErrorMessage("Add New Invoice", "Before creating an invoice you must first create at least one Service Type")
            Return False
        End If

        ServiceType = AvailableServiceTypeLK.FirstOrDefault.ID
        RaisePropertyChanged("ServiceType_ServiceTypeLK")

        If AvailableLedgerCodeLK.Count = 0 Then
            DisplayErrorMessage("Add New Invoice", "Before creating an invoice you must first create at least one Ledger Code")
            Return False
        End If

        LedgerCode = AvailableLedgerCodeLK.FirstOrDefault.ID
        RaisePropertyChanged("LedgerCode_LedgerCodeLK")

        Return True
    End Function



    Public Overrides Sub RefreshToolBar(Optional ForceRefresh As Boolean = False)
        Select Case UseAs
            Case UseAsEnum.DLAdjustmentAuthorise
                MyBase.RefreshToolBar(ForceRefresh)
            ' Entry modes hand the refresh to PostTransactionViewModel and do nothing when it is
            ' Nothing.
            Case UseAsEnum.DLInvoiceLine, UseAsEnum.DLDebitAdjustmentEntry, UseAsEnum.DLCreditAdjustmentEntry
                If PostTransactionViewModel IsNot Nothing Then
                    PostTransactionViewModel.RefreshToolBar(ForceRefresh)
                End If
            Case UseAsEnum.GroupMembershipInvoiceLine
                MyBase.RefreshToolBar(ForceRefresh)
            ' This mode, like any mode not listed, leaves the toolbar unchanged.
            Case UseAsEnum.TuitionApplicantInvoiceLine

        End Select
    End Sub

End Class

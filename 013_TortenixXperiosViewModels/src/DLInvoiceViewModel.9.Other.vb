Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports System.Linq

Partial Public Class DLInvoiceViewModel
    Public ReadOnly Property ShowRejected_ToolTip As String
        Get
            Return _ShowRejected_ToolTip
        End Get
    End Property
    Public ReadOnly Property ShowRejected_Label As String
        Get
            Return _ShowRejected_Label
        End Get
    End Property
    Public ReadOnly Property ShowRejected_Visible As Boolean
        Get
            ' The list is copied while holding a lock on VmList, and Any then runs on the copy
            ' rather than on the live list.
            Dim LinkedJA As List(Of IContactLedgerViewModel)
            SyncLock ContactLedgerViewModelCollection.VmList
                LinkedJA = ContactLedgerViewModelCollection.VmList.ToList
            End SyncLock
            Return LinkedJA.Any(Function(x) x.Status = CommonEngineeringEnums.TransStatusCodeEnum.JournalAuditRejected)
        End Get
    End Property

    ''' <summary>
    ''' Only receipts, adjustments, refunds and types 125 and 810 with status P or A count.
    ''' Receipts add whether pending or authorised. Adjustments and refunds subtract only once
    ''' authorised. Types 125 and 810 subtract at either status. Example: receipt 100 (P),
    ''' adjustment 20 (A) and refund 30 (P) give 100 - 20 = 80.
    ''' </summary>
    Public ReadOnly Property Payments As Decimal
        Get
            If AssociatedTransactionsLoaded = True Then
                Dim associatedpaymentstotal As Decimal = 0.00
                For Each rt In ContactLedgerViewModelCollection.VmList.Where(Function(x) x.Status = "P" Or x.Status = "A").ToList
                    Select Case rt.TransType
                        Case DLReceiptViewModel.DLTransType
                            associatedpaymentstotal += rt.TransValue
                        Case DLAdjustmentViewModel.DLTransType
                            If rt.Status = "A" Then
                                associatedpaymentstotal += -rt.TransValue
                            End If
                        Case DLRefundViewModel.DLTransType
                            If rt.Status = "A" Then
                                associatedpaymentstotal += -rt.TransValue
                            End If
                        Case 125
                            associatedpaymentstotal += -rt.TransValue
                        Case 810
                            associatedpaymentstotal += -rt.TransValue
                    End Select
                Next
                Return associatedpaymentstotal
            Else
                Return PaidValue
            End If
        End Get
    End Property

End Class

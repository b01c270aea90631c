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

End Class

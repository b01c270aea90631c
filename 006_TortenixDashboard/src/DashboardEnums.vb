''' <summary>
''' A journal or payslip line's account type for a debtor's account, the number the other posting
''' code of the dashboard writes as 127 (DataImportDebtors, frmEnterReceipts, Finance); a school's
''' account is a debtor account too.
''' </summary>
Public Enum AccountTypes As Short
    Schools = 127
End Enum

''' <summary>
''' The account type a subscription's payslip line is posted to: the payer's debtor account (127).
''' </summary>
Public Enum catAccountType As Short
    SundryDebtor = 127
End Enum

''' <summary>
''' A ledger allocation's transaction types, as the other allocations of the dashboard write them:
''' 110 a sales invoice (DLInvoice), 510 a payslip.
''' </summary>
Public Enum catFinanceTransType As Short
    DLInvoice = 110
    Payslip = 510
End Enum

''' <summary>
''' What a credit is raised for (DLCredit.TempCredit.SourceType): 2 a group membership, as the
''' invoice lines' SourceType holds it (ExternalSync.eSourceType).
''' </summary>
Public Enum TransactionSource As Integer
    Group = 2
End Enum

''' <summary>
''' A receipt's payment type, on the values of Payslip.ReceiptType (Cash 0 to PostalOrder 6, as
''' frmNewReceiptLine reads them).
''' </summary>
Public Enum ReceiptTypeEnum As Byte
    Cash = 0
    Cheque = 1
    Other = 2
    Card = 3
    Online = 4
    StandingOrder = 5
    PostalOrder = 6
End Enum

''' <summary>
''' A provision's status, as frmActivityPlan sets it from its status buttons (1 provisional,
''' 2 draft, 3 pending, 4 contract sent, 6 confirmed).
''' </summary>
Public Enum ProvisionStatusType As Byte
    ProvisionStatusProvisional = 1
    ProvisionStatusDraft = 2
    ProvisionStatusPending = 3
    ProvisionStatusContractSent = 4
    ProvisionStatusConfirmed = 6
End Enum

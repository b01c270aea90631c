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

''' <summary>
''' A teacher's contract basis (tblTeacher.ContractBasis), as TortenixPayDetails offers it: 0 paid
''' by claims at a casual rate, 1 a contract, 2 a sub-contract.
''' </summary>
Public Enum ContractBasisEnum As Short
    CasualRate = 0
End Enum

''' <summary>
''' How users sign in (tblConfiguration.LoginMethod), as frmUser reads it: 0 by their Windows
''' (domain) login, 1 by their e-mail address and password, 2 both, the domain login when the
''' machine is in the configured domain and the e-mail login otherwise. The user list names the
''' same three by the columns it shows.
''' </summary>
Public Enum UserLoginMethod As Byte
    Domain = 0
    Login = 1
    DomainWithVerification = 2
    LoginViaTORTENIXLoginToken = Domain
    LoginViaEmailPassword = Login
    LoginViaPasswordOnly = DomainWithVerification
End Enum

''' <summary>
''' A user field's data type (tblUserField.DataType), as the record card reads its values: each
''' type has its own editor and its own user data table.
''' </summary>
Public Enum ntypeUserDataTypes As Byte
    eTextString = 0
    eSmallDateTime = 1
    eInteger = 2
    eMoney = 3
    eBit = 4
    ePercent = 5
    eList = 6
End Enum

''' <summary>
''' The bits of a user's access rights to a function (User.AccessRights gives 7 for all): 1 to
''' view it, as frmTeacher's SetUserAccess reads it.
''' </summary>
Public Enum UserAccess As Integer
    CanView = 1
End Enum

' Describes a debtor account record and builds the SQLite schema that stores it and reports on it.
' The constructor gives every property it sets a starting value: empty strings and zero for values
' held in NOT NULL columns, and Nothing for dates held in nullable columns. GetCreateSQLite
' returns an ordered list of statements. It creates the debtor table and its indexes, registers
' the table in tblSyncTables, and then creates a ledger view that unions each debtor's invoices,
' adjustments, receipts, refunds and journals. The overrides report the account number, table name
' and key, and the nested classes hold the single-letter codes stored in the status and option
' columns.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Archive is assigned in the constructor but not declared here, so it comes from the
''' ContactBaseModel hierarchy.
''' </summary>
Public Class DebtorModel
    Inherits ContactBaseModel

    ''' <summary>
    ''' Every string the constructor sets is empty rather than Nothing, and every Decimal is zero.
    ''' This lets a fresh instance satisfy the NOT NULL nvarchar and money columns of tblDebtor.
    ''' </summary>
    Public Sub New()
        ' The ledger view joins tblContact on ContactID = Debtor, so this key has to be a
        ' contact's ID for the debtor to show up in the view.
        Debtor = ContactModel.ContactID
        AccountNo = ""
        ' A new debtor starts with status "C" from DebtorStatusEnum.
        DebtorStatus = DebtorStatusEnum.Closed
        ' Nothing in a Date? property lines up with the nullable datetime columns, so an unset
        ' date is stored as NULL rather than a default date.
        DebtAllowanceDate = Nothing
        DebtAllowanceNotes = ""
        DDStartDate = Nothing
        DDSortCode = ""
        DDAccountNo = ""
        DDAccountName = ""
        DDAmount = 0D
        DDRef = ""
        DDNextPaymentDate = Nothing
        DDSubmittedAmount = 0D
        DDSubmittedDate = Nothing
        GiftAidAgreementDate = Nothing
        LastPaymentReminder = Nothing
        OutstandingBalance = 0D
        ScheduledPayments = 0D
        LastInvoiceDate = Nothing
        LastPaymentDate = Nothing
        ' Starts as "E" from LastCardPaymentStatusEnum, because the column is NOT NULL and has no
        ' neutral code.
        LastCardPaymentStatus = LastCardPaymentStatusEnum.CardExpired
        ' Starts as "A", the first of the two codes in InstallmentOptionEnum.
        InstallmentOption = InstallmentOptionEnum.OnApplicationOrOffer
        Archive = False
    End Sub

#Region "CreateTableSQL"
    ''' <summary>
    ''' Returns the statements in the order they must run. The table comes first, then its indexes,
    ''' then its sync registration, then the view and the view's registration. The view reads other
    ''' ledger tables, so those tables must already exist when the view statement runs.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String
        TableName = "tblDebtor"
        ' With True the table becomes tblDebtorMaster and the index names follow it, for example
        ' tblDebtorMaster_Debtor. The view name and the tables the view reads do not change either
        ' way.
        If UseMasterDatabase = True Then
            TableName = TableName + "Master"
        End If

        Dim lst As New List(Of String)
        Dim str As New StringBuilder

        str.AppendLine("CREATE TABLE " + TableName + "(")
        str.AppendLine("  [Debtor] [text]  Not NULL Primary Key, ")
        str.AppendLine("  [AccountNo] [nvarchar]  Not NULL, ")
        str.AppendLine("  [DebtorStatus] [nvarchar]  Not NULL, ")
        str.AppendLine("  [DebtAllowanceDate] [datetime]  NULL, ")
        str.AppendLine("  [DebtAllowanceNotes] [nvarchar]  Not NULL, ")
        str.AppendLine("  [DDStartDate] [datetime]  NULL, ")
        str.AppendLine("  [DDSortCode] [nvarchar]  Not NULL, ")
        str.AppendLine("  [DDAccountNo] [nvarchar]  Not NULL, ")
        str.AppendLine("  [DDAccountName] [nvarchar]  Not NULL, ")
        str.AppendLine("  [DDAmount] [money]  Not NULL, ")
        str.AppendLine("  [DDRef] [nvarchar]  Not NULL, ")
        str.AppendLine("  [DDNextPaymentDate] [datetime]  NULL, ")
        str.AppendLine("  [DDSubmittedAmount] [money]  Not NULL, ")
        str.AppendLine("  [DDSubmittedDate] [datetime]  NULL, ")
        str.AppendLine("  [GiftAidAgreementDate] [datetime]  NULL, ")
        str.AppendLine("  [LastPaymentReminder] [datetime]  NULL, ")
        str.AppendLine("  [OutstandingBalance] [money]  Not NULL, ")
        str.AppendLine("  [ScheduledPayments] [money]  Not NULL, ")
        str.AppendLine("  [LastInvoiceDate] [datetime]  NULL, ")
        str.AppendLine("  [LastPaymentDate] [datetime]  NULL, ")
        str.AppendLine("  [LastCardPaymentStatus] [nvarchar]  Not NULL, ")
        str.AppendLine("  [InstallmentOption] [nvarchar]  Not NULL, ")
        str.AppendLine("  [Archive] [bit]  Not NULL, ")
        ' These three bookkeeping columns have no property in this class. They are filled by
        ' whatever code writes the rows.
        str.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        str.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        str.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        lst.Add(str.ToString)

        str = New StringBuilder
        str.AppendLine("CREATE INDEX " + TableName + "_Debtor On " + TableName + " (Debtor)")
        lst.Add(str.ToString)
        str = New StringBuilder
        str.AppendLine("CREATE INDEX " + TableName + "_DDStartDate On " + TableName + " (DDStartDate)")
        lst.Add(str.ToString)
        ' The table's tblSyncTables row is deleted and then inserted, so running the list again
        ' still leaves a single row for this table, with the value 2.
        lst.Add("delete from tblSyncTables where TableName='" + TableName + "'")
        lst.Add("Insert into tblSyncTables values ('" & TableName & "',2)")

        str = New StringBuilder
        str.AppendLine("")
        str.AppendLine("-- DO NOT REMOVE THE VERSION NO")
        str.AppendLine("-- It is used by VSEditor to generate code.  Update the version number if the design of the view changes")
        ' The 12 here has to stay the same as the value inserted for vw_Debtor_Ledger after the
        ' view is created.
        str.AppendLine("-- Version=12")
        ' The view has a fixed name and fixed source tables, so both the master and non-master
        ' calls produce the same view statement.
        str.AppendLine("CREATE View [vw_Debtor_Ledger]")
        str.AppendLine("AS")
        str.AppendLine("	select	Debtor, ")
        ' Invoice rows get the fixed TransType 110. Adjustment rows keep their own TransType.
        ' Receipts, refunds and journals get 520, 560 and 810.
        str.AppendLine("			110 TransType,")
        str.AppendLine("			TransID,")
        str.AppendLine("			TransNo,")
        str.AppendLine("			TransDate,")
        str.AppendLine("			TransValue,")
        str.AppendLine("			Status,")
        str.AppendLine("			InvoiceHeading Narrative,")
        str.AppendLine("			PaidValue,")
        str.AppendLine("			null as ParentInvoiceTransID,")
        str.AppendLine("			CreatedBy,")
        str.AppendLine("			null AuthorisedDate,")
        str.AppendLine("			null AuthorisedBy,")
        str.AppendLine("			0 as ReceiptType,")
        str.AppendLine("			0 as RefundType,")
        str.AppendLine("			'' as PaySlipNo,")
        str.AppendLine("			Null as PaySlipDate,")
        str.AppendLine("			'' as Last4Digits,")
        str.AppendLine("			'' as CardType,")
        str.AppendLine("			'' as Expires,")
        str.AppendLine("			'' as CardTransRef,")
        str.AppendLine("			FirstName,")
        ' When Individual = 1 the person's LastName fills ContactName; otherwise the stored
        ' ContactName is used.
        str.AppendLine("			iif(Individual=1,LastName,ContactName) ContactName,")
        str.AppendLine("			tblDLInvoice.Tags,")
        str.AppendLine("			AcademicYearNo,")
        str.AppendLine("			AcademicYearDsc,")
        str.AppendLine("			AcademicYearTermDsc,")
        str.AppendLine("			TermNo,")
        ' Worked example with FinancialYearStartMonth = 9. A TransDate in March 2024 has month 3,
        ' which is less than 9, so FinancialYear is 2023 and FinancialPeriod is 3 - 9 + 13 = 7.
        ' October 2024 gives 2024 and period 10 - 9 + 1 = 2, and September gives period 1.
        str.AppendLine("			iif(Month(TransDate)<FinancialYearStartMonth, Year(TransDate)-1, Year(TransDate)) FinancialYear,")
        str.AppendLine("			iif(Month(TransDate)<FinancialYearStartMonth, Month(TransDate)-FinancialYearStartMonth+13, Month(TransDate)-FinancialYearStartMonth+1) FinancialPeriod")
        ' tblConfiguration is cross joined, so each ledger row appears once for every
        ' configuration row. With exactly one configuration row, each transaction appears once.
        str.AppendLine("			  from tblConfiguration,tblDLInvoice")
        str.AppendLine("			  inner join tblContact on ContactID=tblDLInvoice.Debtor")
        str.AppendLine("			  inner join tblAcademicYear on tblAcademicYear.AcademicYear=tblDLInvoice.AcademicYear")
        str.AppendLine("			  left join tblAcademicYearTerm on tblAcademicYearTerm.AcademicYearTerm=tblDLInvoice.AcademicYearTerm")
        str.AppendLine("	union all")
        str.AppendLine("	select	Debtor, ")
        str.AppendLine("			TransType,")
        str.AppendLine("			TransID,")
        str.AppendLine("			TransNo,")
        str.AppendLine("			TransDate,")
        ' An adjustment's value is goods plus VAT, and its PaidValue is fixed at 0.
        str.AppendLine("			GoodsValue+VATValue TransValue,")
        str.AppendLine("			Status,")
        str.AppendLine("			Narrative,")
        str.AppendLine("			0 PaidValue,")
        str.AppendLine("			InvoiceTransID as ParentInvoiceTransID,")
        str.AppendLine("			CreatedBy,")
        str.AppendLine("			null AuthorisedDate,")
        str.AppendLine("			null AuthorisedBy,")
        str.AppendLine("			0 as ReceiptType,")
        str.AppendLine("			0 as RefundType,")
        str.AppendLine("			'' as PaySlipNo,")
        str.AppendLine("			Null as PaySlipDate,")
        str.AppendLine("			'' as Last4Digits,")
        str.AppendLine("			'' as CardType,")
        str.AppendLine("			'' as Expires,")
        str.AppendLine("			'' as CardTransRef,")
        str.AppendLine("			FirstName,")
        str.AppendLine("			iif(Individual=1,LastName,ContactName) ContactName,")
        str.AppendLine("			tblDLAdjustment.Tags,")
        str.AppendLine("			AcademicYearNo,")
        str.AppendLine("			AcademicYearDsc,")
        str.AppendLine("			AcademicYearTermDsc,")
        str.AppendLine("			TermNo,")
        str.AppendLine("			iif(Month(TransDate)<FinancialYearStartMonth, Year(TransDate)-1, Year(TransDate)) FinancialYear,")
        str.AppendLine("			iif(Month(TransDate)<FinancialYearStartMonth, Month(TransDate)-FinancialYearStartMonth+13, Month(TransDate)-FinancialYearStartMonth+1) FinancialPeriod")
        str.AppendLine("			  from tblConfiguration,tblDLAdjustment")
        str.AppendLine("			  inner join tblContact on ContactID=tblDLAdjustment.Debtor")
        str.AppendLine("			  inner join tblAcademicYear on tblAcademicYear.AcademicYear=tblDLAdjustment.AcademicYear")
        str.AppendLine("			  left join tblAcademicYearTerm on tblAcademicYearTerm.AcademicYearTerm=tblDLAdjustment.AcademicYearTerm")
        ' Adjustments, receipts and refunds are only included when Status = 'A'. Invoices and
        ' journals are included whatever their status.
        str.AppendLine("			  where tblDLAdjustment.Status='A'")
        str.AppendLine("	union all")
        str.AppendLine("")
        str.AppendLine("	select	tblDLReceipt.Debtor,										")
        str.AppendLine("			520 as TransType,")
        str.AppendLine("			tblDLReceipt.TransID,")
        str.AppendLine("			tblDLReceipt.TransNo,")
        str.AppendLine("			tblDLReceipt.TransDate,")
        ' Receipts are negated so that summing TransValue over a debtor's rows nets payments
        ' against invoices. For example, a 100 invoice and a 40 receipt sum to 60.
        str.AppendLine("			-tblDLReceipt.TransValue as TransValue,")
        str.AppendLine("			tblDLReceipt.Status,")
        str.AppendLine("			tblDLReceipt.Narrative,")
        str.AppendLine("			0 as PaidValue,")
        str.AppendLine("			tblDLReceipt.InvoiceTransID as ParentInvoiceTransID,")
        str.AppendLine("			Null as CreatedBy,")
        str.AppendLine("			Null as AuthorisedDate,")
        str.AppendLine("			Null as AuthorisedBy,")
        str.AppendLine("			ReceiptType,")
        str.AppendLine("			0 as RefundType,")
        str.AppendLine("			PaySlipNo,")
        str.AppendLine("			PaySlipDate,")
        ' A receipt with no linked card transaction gets empty strings for the card columns, not
        ' NULL.
        str.AppendLine("			IFNULL(Last4Digits,'') as Last4Digits,")
        str.AppendLine("			IFNULL(CardType,'') as CardType,")
        str.AppendLine("			IFNULL(Expires,'') as Expires,")
        str.AppendLine("			IFNULL(CardTransRef,'') as CardTransRef,")
        str.AppendLine("			FirstName,")
        str.AppendLine("			iif(Individual=1,LastName,ContactName) ContactName,")
        str.AppendLine("			'' as Tags,")
        str.AppendLine("			AcademicYearNo,")
        str.AppendLine("			AcademicYearDsc,")
        str.AppendLine("			AcademicYearTermDsc,")
        str.AppendLine("			TermNo,")
        ' Receipts, refunds and journals take their financial year and period from the linked
        ' invoice's TransDate, not their own. A receipt made in October against a March invoice
        ' reports the March period.
        str.AppendLine("			iif(Month(tblDLInvoice.TransDate)<FinancialYearStartMonth, Year(tblDLInvoice.TransDate)-1, Year(tblDLInvoice.TransDate)) FinancialYear,")
        str.AppendLine("			iif(Month(tblDLInvoice.TransDate)<FinancialYearStartMonth, Month(tblDLInvoice.TransDate)-FinancialYearStartMonth+13, Month(tblDLInvoice.TransDate)-FinancialYearStartMonth+1) FinancialPeriod")
        str.AppendLine("				from tblConfiguration,tblDLReceipt")
        str.AppendLine("				inner join tblContact on ContactID=tblDLReceipt.Debtor")
        ' Left joins keep receipts that have no matching invoice. For such rows the academic year,
        ' term and financial columns come from the missing invoice and so are NULL.
        str.AppendLine("				left join tblDLInvoice on tblDLInvoice.TransID=InvoiceTransID")
        str.AppendLine("				left join tblAcademicYear on tblAcademicYear.AcademicYear=tblDLInvoice.AcademicYear")
        str.AppendLine("				left join tblAcademicYearTerm on tblAcademicYearTerm.AcademicYearTerm=tblDLInvoice.AcademicYearTerm")
        str.AppendLine("				left join tblCardTransaction on tblCardTransaction.CardTransaction=tblDLReceipt.CardTransaction")
        str.AppendLine("				where tblDLReceipt.Status='A'")
        str.AppendLine("		union all")
        str.AppendLine("	select	tblDLRefund.Debtor,")
        str.AppendLine("			560 as TransType,")
        str.AppendLine("			tblDLRefund.TransID,")
        str.AppendLine("			tblDLRefund.TransNo,")
        str.AppendLine("			tblDLRefund.TransDate,")
        ' The value comes from each refund line, so a refund with several lines produces one
        ' ledger row per line.
        str.AppendLine("			tblDLRefundLine.TransValue,")
        str.AppendLine("			tblDLRefund.Status,")
        str.AppendLine("			tblDLRefund.Narrative,")
        str.AppendLine("			0 as PaidValue,")
        str.AppendLine("			tblDLRefund.InvoiceTransID as ParentInvoiceTransID,")
        str.AppendLine("			null CreatedBy,")
        str.AppendLine("			AuthorisedDate,")
        str.AppendLine("			AuthorisedBy,")
        str.AppendLine("			0 ReceiptType,")
        str.AppendLine("			RefundType,")
        str.AppendLine("			'' as PaySlipNo,")
        ' The pay slip date is the card transaction's date, or the authorised date when the line
        ' has no card transaction.
        str.AppendLine("			IFNULL(tblCardTransaction.TransDate, AuthorisedDate) as PaySlipDate,")
        str.AppendLine("			IFNULL(Last4Digits,'') as Last4Digits,")
        str.AppendLine("			IFNULL(CardType,'') as CardType,")
        str.AppendLine("			IFNULL(Expires,'') as Expires,")
        ' Without a card transaction reference, the refund's ManualRef is shown in CardTransRef.
        str.AppendLine("			IFNULL(CardTransRef,ManualRef) as CardTransRef,")
        str.AppendLine("			FirstName,")
        str.AppendLine("			iif(Individual=1,LastName,ContactName) ContactName,")
        str.AppendLine("			'' as Tags,")
        str.AppendLine("			AcademicYearNo,")
        str.AppendLine("			AcademicYearDsc,")
        str.AppendLine("			AcademicYearTermDsc,")
        str.AppendLine("			TermNo,")
        str.AppendLine("			iif(Month(tblDLInvoice.TransDate)<FinancialYearStartMonth, Year(tblDLInvoice.TransDate)-1, Year(tblDLInvoice.TransDate)) FinancialYear,")
        str.AppendLine("			iif(Month(tblDLInvoice.TransDate)<FinancialYearStartMonth, Month(tblDLInvoice.TransDate)-FinancialYearStartMonth+13, Month(tblDLInvoice.TransDate)-FinancialYearStartMonth+1) FinancialPeriod")
        str.AppendLine("				from tblConfiguration,tblDLRefund")
        str.AppendLine("				inner join tblDLRefundLine on tblDLRefundLine.TransID=tblDLRefund.TransID")
        str.AppendLine("				inner join tblContact on ContactID=tblDLRefund.Debtor")
        ' Inner joins drop any refund that has no lines, no matching contact, or no linked invoice
        ' with an academic year.
        str.AppendLine("				inner join tblDLInvoice on tblDLInvoice.TransID=tblDLRefund.InvoiceTransID")
        str.AppendLine("				inner join tblAcademicYear on tblAcademicYear.AcademicYear=tblDLInvoice.AcademicYear")
        str.AppendLine("				left join tblAcademicYearTerm on tblAcademicYearTerm.AcademicYearTerm=tblDLInvoice.AcademicYearTerm")
        str.AppendLine("				left join tblCardTransaction on tblCardTransaction.CardTransaction=tblDLRefundLine.CardTransaction")
        str.AppendLine("				where tblDLRefund.Status='A'")
        str.AppendLine("		union all")
        str.AppendLine("	select	tblDLJournal.Debtor,")
        str.AppendLine("			810 as TransType,")
        str.AppendLine("			tblDLJournal.TransID,")
        str.AppendLine("			tblDLJournal.TransNo,")
        str.AppendLine("			tblDLJournal.TransDate,")
        str.AppendLine("			tblDLJournal.TransValue,")
        ' Journals have no status column in this view, so Status is an empty string.
        str.AppendLine("			'' Status,")
        str.AppendLine("			tblDLJournal.Narrative,")
        str.AppendLine("			0 as PaidValue,")
        str.AppendLine("			tblDLJournal.InvoiceTransID as ParentInvoiceTransID,")
        str.AppendLine("			null CreatedBy,")
        str.AppendLine("			null AuthorisedDate,")
        str.AppendLine("			null AuthorisedBy,")
        str.AppendLine("			0 ReceiptType,")
        str.AppendLine("			0 efundType,")
        str.AppendLine("			'' as PaySlipNo,")
        str.AppendLine("			null as PaySlipDate,")
        str.AppendLine("			'' as Last4Digits,")
        str.AppendLine("			'' as CardType,")
        str.AppendLine("			null as Expires,")
        str.AppendLine("			'' as CardTransRef,")
        str.AppendLine("			FirstName,")
        str.AppendLine("			iif(Individual=1,LastName,ContactName) ContactName,")
        str.AppendLine("			'' as Tags,")
        str.AppendLine("			AcademicYearNo,")
        str.AppendLine("			AcademicYearDsc,")
        str.AppendLine("			AcademicYearTermDsc,")
        str.AppendLine("			TermNo,")
        str.AppendLine("			iif(Month(tblDLInvoice.TransDate)<FinancialYearStartMonth, Year(tblDLInvoice.TransDate)-1, Year(tblDLInvoice.TransDate)) FinancialYear,")
        str.AppendLine("			iif(Month(tblDLInvoice.TransDate)<FinancialYearStartMonth, Month(tblDLInvoice.TransDate)-FinancialYearStartMonth+13, Month(tblDLInvoice.TransDate)-FinancialYearStartMonth+1) FinancialPeriod")
        str.AppendLine("				from tblConfiguration,tblDLJournal")
        str.AppendLine("				inner join tblContact on ContactID=tblDLJournal.Debtor")
        str.AppendLine("				left join tblDLInvoice on tblDLInvoice.TransID=tblDLJournal.InvoiceTransID")
        ' A journal's academic year comes from the journal itself, but its term and financial
        ' period come from its linked invoice.
        str.AppendLine("				left join tblAcademicYear on tblAcademicYear.AcademicYear=tblDLJournal.AcademicYear")
        str.AppendLine("				left join tblAcademicYearTerm on tblAcademicYearTerm.AcademicYearTerm=tblDLInvoice.AcademicYearTerm")
        str.AppendLine("")
        lst.Add(str.ToString)

        ' This registers the view in tblSyncTables with the same version number that is written in
        ' the view text.
        lst.Add("Insert into tblSyncTables values ('vw_Debtor_Ledger',12)")

        Return lst

    End Function
#End Region

#Region "Properties"

    ''' <summary>
    ''' This is the primary key and the value returned by RecordUniqueID.
    ''' </summary>
    <DataMember> Public Property Debtor As Guid

    <DataMember> Public Property AccountNo As String

    ''' <summary>
    ''' Holds one of the DebtorStatusEnum codes as a string.
    ''' </summary>
    <DataMember> Public Property DebtorStatus As String

    ''' <summary>
    ''' V5's allowance flag and archive date, as in its syncDebtorModel.
    ''' </summary>
    <DataMember> Public Property DebtAllowance As Boolean
    <DataMember> Public Property ArchivedDate As Date?
    <DataMember> Public Property DebtAllowanceDate As Date?

    <DataMember> Public Property DebtAllowanceNotes As String

    <DataMember> Public Property DDStartDate As Date?

    <DataMember> Public Property DDSortCode As String

    <DataMember> Public Property DDAccountNo As String

    <DataMember> Public Property DDAccountName As String

    ''' <summary>
    ''' The Decimal amounts are stored in the money columns of tblDebtor.
    ''' </summary>
    <DataMember> Public Property DDAmount As Decimal

    <DataMember> Public Property DDRef As String

    <DataMember> Public Property DDNextPaymentDate As Date?

    <DataMember> Public Property DDSubmittedAmount As Decimal

    <DataMember> Public Property DDSubmittedDate As Date?

    <DataMember> Public Property GiftAidAgreementDate As Date?

    <DataMember> Public Property LastPaymentReminder As Date?

    <DataMember> Public Property OutstandingBalance As Decimal

    <DataMember> Public Property ScheduledPayments As Decimal

    <DataMember> Public Property LastInvoiceDate As Date?

    <DataMember> Public Property LastPaymentDate As Date?

    ''' <summary>
    ''' Holds one of the LastCardPaymentStatusEnum codes.
    ''' </summary>
    <DataMember> Public Property LastCardPaymentStatus As String

    ''' <summary>
    ''' Holds one of the InstallmentOptionEnum codes.
    ''' </summary>
    <DataMember> Public Property InstallmentOption As String

#End Region

#Region "Overrides"
    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            ' The account number is used as the record's description.
            Return AccountNo
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            ' Always returns "tblDebtor", even for instances kept in tblDebtorMaster.
            Return "tblDebtor"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            ' The record's unique ID is the Debtor key.
            Return Debtor
        End Get
    End Property
#End Region

#Region "Nested classes"
    ''' <summary>
    ''' Made of string constants rather than an Enum, so the stored values are single letters in
    ''' nvarchar columns. Nothing stops other strings being assigned to DebtorStatus.
    ''' </summary>
    Public Class DebtorStatusEnum
        Public Const Closed As String = "C"
        Public Const Held As String = "H"
        Public Const Normal As String = "N"
    End Class
    ''' <summary>
    ''' These are the codes that can be held in LastCardPaymentStatus.
    ''' </summary>
    Public Class LastCardPaymentStatusEnum
        Public Const CardExpired As String = "E"
        Public Const Failed As String = "F"
        Public Const Pending As String = "P"
        Public Const Successful As String = "S"
        Public Const ErrorInProcess As String = "X"
    End Class
    ''' <summary>
    ''' These are the codes that can be held in InstallmentOption.
    ''' </summary>
    Public Class InstallmentOptionEnum
        Public Const OnApplicationOrOffer As String = "A"
        Public Const OnInvoice As String = "I"
    End Class
#End Region

End Class

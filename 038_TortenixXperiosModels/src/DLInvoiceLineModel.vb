' Defines one invoice line as a serializable model and produces the SQLite statements that store
' and present such lines. The class adds line-level pricing, VAT, subsidy, bursary, remission,
' discount and source links to LedgerTransactionModel, each kept in a private field behind a
' DataMember property. The constructor gives every new line a fresh key and zero, empty or Nothing
' values that match the column rules of the table. GetCreateSQLite returns, in run order, the
' table, its indexes, the tblSyncTables rows and a view that joins each line to its invoice and
' lookup tables.
Imports System.Runtime.Serialization
Imports System.Text

Public Class DLInvoiceLineModel
	Inherits LedgerTransactionModel


#Region " SourceTypeEnum "
	''' <summary>
	''' Codes for what produced the line, stored as a Byte in SourceType. Members are listed in the
	''' text order of their values (0, 1, 11, 12, 13, 15 … 19, 2, 20, 21, 3 … 6), so declaration
	''' order says nothing about numeric order. No member has the value 7, 8, 9, 10 or 14.
	''' </summary>
	Public Enum SourceTypeEnum
		<System.ComponentModel.Description("Manual")> Manual = 0
		<System.ComponentModel.Description("Tuition Charge")> TuitionCharge = 1
		<System.ComponentModel.Description("Audition")> Audition = 11
		<System.ComponentModel.Description("Event Charge")> EventCharge = 12
		<System.ComponentModel.Description("Study Charge")> StudyCharge = 13
		<System.ComponentModel.Description("Exam Session Charge")> ExamSessionCharge = 15
		<System.ComponentModel.Description("Group Membership Extra")> GroupMembershipExtra = 16
		<System.ComponentModel.Description("Event Extra")> EventExtra = 17
		<System.ComponentModel.Description("Exam Session Accompanist")> ExamSessionAccompanist = 18
		<System.ComponentModel.Description("Delivery Charge")> DeliveryCharge = 19
		<System.ComponentModel.Description("Group Membership")> GroupMembership = 2
		<System.ComponentModel.Description("Exam Certificate Cost")> ExamCertificateCost = 20
		<System.ComponentModel.Description("Resource Purchase")> ResourcePurchase = 21
		<System.ComponentModel.Description("Hire Charge")> HireCharge = 3
		<System.ComponentModel.Description("School Contract")> SchoolContract = 4
		<System.ComponentModel.Description("Tuition Subsidy")> TuitionSubsidy = 5
		<System.ComponentModel.Description("Hire Subsidy")> HireSubsidy = 6
		' The names the line and hire view models give the sources (the fee source of a pupil activity).
		GroupMembershipInvoice = GroupMembership
		SchoolHireInvoice = HireCharge
		SchoolSubsidy = TuitionSubsidy
		AuditionCharge = Audition
		ExamCharge = ExamSessionCharge
		ExtraMemberCharge = GroupMembershipExtra
		ExtraEventCharge = EventExtra
		ExamAccompanistCharge = ExamSessionAccompanist
		MembershipCharge = GroupMembership
		CertificateCost = ExamCertificateCost
		ContractCharge = SchoolContract
	End Enum
#End Region

    ''' <summary>
    ''' Backing fields, one for each DataMember property below. Amounts are Decimal and Guid keys
    ''' are plain Guid where the table column is Not NULL.
    ''' </summary>
    Private _TransLineID As Guid
    Private _TransLineNo As Integer
    Private _VATCode As Guid
    Private _VATRate As Decimal
    Private _Cost As Decimal
    ''' <summary>
    ''' Optional links (subsidy, bursaries, remission, discount code, source, activity rate, pupil)
    ''' are Guid? so Nothing can stand for a NULL column. Each link's amount is a plain Decimal that
    ''' is never NULL, so an absent link is read as Nothing with an amount of 0.
    ''' </summary>
    Private _Subsidy As Guid?
    Private _SubsidyAmt As Decimal
    Private _SubsidyTransLineID As Guid?
    Private _Bursary1 As Guid?
    Private _Bursary2 As Guid?
    Private _Bursary1Amt As Decimal
    Private _Bursary2Amt As Decimal
    Private _Remission As Guid?
    Private _RemissionAmt As Decimal
    Private _DiscountCodeID As Guid?
    Private _DiscountCodeAmt As Decimal
    Private _DiscountDsc As String
    Private _SiblingDiscount As Decimal
    Private _MultiDiscount As Decimal
    Private _Discount As Decimal
    Private _DeliveryCharge As Decimal
    Private _GoodsValue As Decimal
    Private _VATValue As Decimal
    Private _LedgerCode As Guid
    Private _ServiceType As Guid
    ''' <summary>
    ''' SourceType holds a SourceTypeEnum value as a Byte, so a cast is needed in each direction.
    ''' Every enum value is at most 21 and fits. A Byte that matches no member still converts, and
    ''' gives an unnamed enum value.
    ''' </summary>
    Private _SourceType As Byte
    Private _SourceID As Guid?
    Private _ActivityRate As Guid?
    Private _PupilID As Guid?
    Private _Reference As String
    Private _CalculationDsc As String

    ''' <summary>
    ''' Each property only reads or writes its field with no checks. DataMember marks it for
    ''' data-contract serialization.
    ''' </summary>
    <DataMember>
    Public Property TransLineID() As Guid
        Get
            Return _TransLineID
        End Get
        Set(ByVal value As Guid)
            _TransLineID = value
        End Set
    End Property

    <DataMember>
    Public Property TransLineNo() As Integer
        Get
            Return _TransLineNo
        End Get
        Set(ByVal value As Integer)
            _TransLineNo = value
        End Set
    End Property

    <DataMember>
    Public Property VATCode() As Guid
        Get
            Return _VATCode
        End Get
        Set(ByVal value As Guid)
            _VATCode = value
        End Set
    End Property

    <DataMember>
    Public Property VATRate() As Decimal
        Get
            Return _VATRate
        End Get
        Set(ByVal value As Decimal)
            _VATRate = value
        End Set
    End Property

    <DataMember>
    Public Property Cost() As Decimal
        Get
            Return _Cost
        End Get
        Set(ByVal value As Decimal)
            _Cost = value
        End Set
    End Property

    <DataMember>
    Public Property Subsidy() As Guid?
        Get
            Return _Subsidy
        End Get
        Set(ByVal value As Guid?)
            _Subsidy = value
        End Set
    End Property

    <DataMember>
    Public Property SubsidyAmt() As Decimal
        Get
            Return _SubsidyAmt
        End Get
        Set(ByVal value As Decimal)
            _SubsidyAmt = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps a link to another line's TransLineID. It is indexed in the table so lines can be found
    ''' by this value.
    ''' </summary>
    <DataMember>
    Public Property SubsidyTransLineID() As Guid?
        Get
            Return _SubsidyTransLineID
        End Get
        Set(ByVal value As Guid?)
            _SubsidyTransLineID = value
        End Set
    End Property

    <DataMember>
    Public Property Bursary1() As Guid?
        Get
            Return _Bursary1
        End Get
        Set(ByVal value As Guid?)
            _Bursary1 = value
        End Set
    End Property

    <DataMember>
    Public Property Bursary2() As Guid?
        Get
            Return _Bursary2
        End Get
        Set(ByVal value As Guid?)
            _Bursary2 = value
        End Set
    End Property

    <DataMember>
    Public Property Bursary1Amt() As Decimal
        Get
            Return _Bursary1Amt
        End Get
        Set(ByVal value As Decimal)
            _Bursary1Amt = value
        End Set
    End Property

    <DataMember>
    Public Property Bursary2Amt() As Decimal
        Get
            Return _Bursary2Amt
        End Get
        Set(ByVal value As Decimal)
            _Bursary2Amt = value
        End Set
    End Property

    <DataMember>
    Public Property Remission() As Guid?
        Get
            Return _Remission
        End Get
        Set(ByVal value As Guid?)
            _Remission = value
        End Set
    End Property

    <DataMember>
    Public Property RemissionAmt() As Decimal
        Get
            Return _RemissionAmt
        End Get
        Set(ByVal value As Decimal)
            _RemissionAmt = value
        End Set
    End Property

    <DataMember>
    Public Property DiscountCodeID() As Guid?
        Get
            Return _DiscountCodeID
        End Get
        Set(ByVal value As Guid?)
            _DiscountCodeID = value
        End Set
    End Property

    <DataMember>
    Public Property DiscountCodeAmt() As Decimal
        Get
            Return _DiscountCodeAmt
        End Get
        Set(ByVal value As Decimal)
            _DiscountCodeAmt = value
        End Set
    End Property

    ''' <summary>
    ''' Text column marked Not NULL in the table. The constructor starts this field, Reference and
    ''' CalculationDsc as empty strings, not Nothing.
    ''' </summary>
    <DataMember>
    Public Property DiscountDsc() As String
        Get
            Return _DiscountDsc
        End Get
        Set(ByVal value As String)
            _DiscountDsc = value
        End Set
    End Property

    <DataMember>
    Public Property SiblingDiscount() As Decimal
        Get
            Return _SiblingDiscount
        End Get
        Set(ByVal value As Decimal)
            _SiblingDiscount = value
        End Set
    End Property

    <DataMember>
    Public Property MultiDiscount() As Decimal
        Get
            Return _MultiDiscount
        End Get
        Set(ByVal value As Decimal)
            _MultiDiscount = value
        End Set
    End Property

    <DataMember>
    Public Property Discount() As Decimal
        Get
            Return _Discount
        End Get
        Set(ByVal value As Decimal)
            _Discount = value
        End Set
    End Property

    <DataMember>
    Public Property DeliveryCharge() As Decimal
        Get
            Return _DeliveryCharge
        End Get
        Set(ByVal value As Decimal)
            _DeliveryCharge = value
        End Set
    End Property

    <DataMember>
    Public Property GoodsValue() As Decimal
        Get
            Return _GoodsValue
        End Get
        Set(ByVal value As Decimal)
            _GoodsValue = value
        End Set
    End Property

    <DataMember>
    Public Property VATValue() As Decimal
        Get
            Return _VATValue
        End Get
        Set(ByVal value As Decimal)
            _VATValue = value
        End Set
    End Property

    <DataMember>
    Public Property LedgerCode() As Guid
        Get
            Return _LedgerCode
        End Get
        Set(ByVal value As Guid)
            _LedgerCode = value
        End Set
    End Property

    <DataMember>
    Public Property ServiceType() As Guid
        Get
            Return _ServiceType
        End Get
        Set(ByVal value As Guid)
            _ServiceType = value
        End Set
    End Property

    <DataMember>
    Public Property SourceType() As Byte
        Get
            Return _SourceType
        End Get
        Set(ByVal value As Byte)
            _SourceType = value
        End Set
    End Property

    ''' <summary>
    ''' Paired with SourceType: the type says what kind of record SourceID points to. The table
    ''' indexes the two together.
    ''' </summary>
    <DataMember>
    Public Property SourceID() As Guid?
        Get
            Return _SourceID
        End Get
        Set(ByVal value As Guid?)
            _SourceID = value
        End Set
    End Property

    <DataMember>
    Public Property ActivityRate() As Guid?
        Get
            Return _ActivityRate
        End Get
        Set(ByVal value As Guid?)
            _ActivityRate = value
        End Set
    End Property

    <DataMember>
    Public Property PupilID() As Guid?
        Get
            Return _PupilID
        End Get
        Set(ByVal value As Guid?)
            _PupilID = value
        End Set
    End Property

    <DataMember>
    Public Property Reference() As String
        Get
            Return _Reference
        End Get
        Set(ByVal value As String)
            _Reference = value
        End Set
    End Property

    <DataMember>
    Public Property CalculationDsc() As String
        Get
            Return _CalculationDsc
        End Get
        Set(ByVal value As String)
            _CalculationDsc = value
        End Set
    End Property

    ''' <summary>
    ''' The parameterless base constructor runs first, then every field of this class is set. On a
    ''' new line, GetCreateSQLite's NULL columns start as Nothing and its Not NULL columns start
    ''' with a value, 0 or an empty string.
    ''' </summary>
    Public Sub New()
        ' A new Guid for each instance gives every line a distinct key before it is saved. Code
        ' that loads an existing line must overwrite it.
        TransLineID = Guid.NewGuid()
        TransLineNo = 0
        VATCode = Guid.Empty
        VATRate = 0
        Cost = 0
        Subsidy = Nothing
        SubsidyAmt = 0
        SubsidyTransLineID = Nothing
        Bursary1 = Nothing
        Bursary2 = Nothing
        Bursary1Amt = 0
        Bursary2Amt = 0
        Remission = Nothing
        RemissionAmt = 0
        DiscountCodeID = Nothing
        DiscountCodeAmt = 0
        DiscountDsc = ""
        SiblingDiscount = 0
        MultiDiscount = 0
        Discount = 0
        DeliveryCharge = 0
        GoodsValue = 0
        VATValue = 0
        LedgerCode = Guid.Empty
        ServiceType = Guid.Empty
        SourceType = 0
        SourceID = Nothing
        ActivityRate = Nothing
        PupilID = Nothing
        Reference = ""
        CalculationDsc = ""
    End Sub

    ''' <summary>
    ''' Returns SQL statements in the order they must run: the CREATE TABLE, then the indexes that
    ''' need the table, then the tblSyncTables rows, then the view and its own tblSyncTables row.
    ''' The caller executes the list and receives it fresh on each call.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim tablename As String = "tblDLInvoiceLine"
        ' The flag only changes the table name. True gives "tblDLInvoiceLineMaster" and index
        ' names such as "tblDLInvoiceLineMaster_PupilID". False keeps "tblDLInvoiceLine".
        If UseMasterDatabase = True Then tablename = tablename & "Master"
        Dim ls As New List(Of String)

        Dim sb As New StringBuilder
        ' SQLite keeps these declared type names and chooses storage affinity from them. As a
        ' result, money, decimal, boolean and datetime columns get numeric affinity, smallint and
        ' tinyint get integer affinity, and text and nvarchar columns get text affinity. Guid keys
        ' are stored as text.
        sb.AppendLine("CREATE TABLE " & tablename & "(")
        ' The text primary key holds TransLineID. A second line with the same Guid fails to
        ' insert.
        sb.AppendLine("  [TransLineID] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [TransID] [text]  Not NULL, ")
        sb.AppendLine("  [TransLineNo] [smallint]  Not NULL, ")
        sb.AppendLine("  [VATCode] [text]  Not NULL, ")
        sb.AppendLine("  [VATRate] [decimal]  Not NULL, ")
        sb.AppendLine("  [Cost] [money]  Not NULL, ")
        sb.AppendLine("  [Subsidy] [text]  NULL, ")
        sb.AppendLine("  [SubsidyAmt] [money]  Not NULL, ")
        sb.AppendLine("  [SubsidyTransLineID] [text]  NULL, ")
        sb.AppendLine("  [Bursary1] [text]  NULL, ")
        sb.AppendLine("  [Bursary2] [text]  NULL, ")
        sb.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
        sb.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
        sb.AppendLine("  [Remission] [text]  NULL, ")
        sb.AppendLine("  [RemissionAmt] [money]  Not NULL, ")
        sb.AppendLine("  [DiscountCodeID] [text]  NULL, ")
        sb.AppendLine("  [DiscountCodeAmt] [money]  Not NULL, ")
        sb.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [SiblingDiscount] [money]  Not NULL, ")
        sb.AppendLine("  [MultiDiscount] [money]  Not NULL, ")
        sb.AppendLine("  [Discount] [money]  Not NULL, ")
        sb.AppendLine("  [DeliveryCharge] [money]  Not NULL, ")
        sb.AppendLine("  [GoodsValue] [money]  Not NULL, ")
        sb.AppendLine("  [VATValue] [money]  Not NULL, ")
        sb.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [LedgerCode] [text]  Not NULL, ")
        sb.AppendLine("  [ServiceType] [text]  Not NULL, ")
        sb.AppendLine("  [SourceType] [tinyint]  Not NULL, ")
        sb.AppendLine("  [SourceID] [text]  NULL, ")
        sb.AppendLine("  [ActivityRate] [text]  NULL, ")
        sb.AppendLine("  [PupilID] [text]  NULL, ")
        sb.AppendLine("  [Reference] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [CalculationDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        ' One single-column index per lookup or link column, so joins and filters on these keys
        ' can use an index. Each name is prefixed with tablename, so the Master table gets its own
        ' distinct index names.
        sb.AppendLine("CREATE INDEX " & tablename & "_SubsidyTransLineID On " & tablename & " (SubsidyTransLineID)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_ActivityRate On " & tablename & " (ActivityRate)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_Bursary1 On " & tablename & " (Bursary1)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_Bursary2 On " & tablename & " (Bursary2)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_DiscountCodeID On " & tablename & " (DiscountCodeID)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_TransID On " & tablename & " (TransID)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_LedgerCode On " & tablename & " (LedgerCode)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_PupilID On " & tablename & " (PupilID)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_Remission On " & tablename & " (Remission)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_ServiceType On " & tablename & " (ServiceType)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_Subsidy On " & tablename & " (Subsidy)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & tablename & "_VATCode On " & tablename & " (VATCode)")
        ls.Add(sb.ToString())
        sb = New StringBuilder
        ' In a composite index, column order matters. This index serves filters on SourceType
        ' alone or on SourceType with SourceID, but not on SourceID alone.
        sb.AppendLine("CREATE INDEX " & tablename & "_SourceTypeSourceID On " & tablename & " (SourceType,SourceID)")
        ls.Add(sb.ToString())
        ' The delete runs before the insert, so running the list again leaves exactly one row from
        ' this pair for the table name. The value 5 is stored as given.
        ls.Add("delete from tblSyncTables where TableName='" & tablename & "'")
        ls.Add("Insert into tblSyncTables values ('" & tablename & "',5)")

        ' The view script starts with blank lines and keeps its version comment inside the SQL
        ' text, so that comment is stored with the view definition.
        sb = New StringBuilder()
        sb.AppendLine("")
        sb.AppendLine("")
        sb.AppendLine("")
        sb.AppendLine("-- DO NOT REMOVE THE VERSION NO")
        sb.AppendLine("-- It is used by VSEditor to generate code.  Update the version number if the design of the view changes")
        sb.AppendLine("-- Version=11")
        ' The view's name and its source tables are fixed. They do not follow tablename, whatever
        ' UseMasterDatabase is.
        sb.AppendLine("CREATE View [vw_DLInvoiceLine]")
        sb.AppendLine("AS")
        sb.AppendLine("	Select")
        sb.AppendLine("			tblDLInvoiceLine.TransLineID,")
        sb.AppendLine("			tblDLInvoiceLine.TransID,")
        sb.AppendLine("			tblDLInvoiceLine.TransLineNo,")
        sb.AppendLine("			tblDLInvoice.TransDate,")
        sb.AppendLine("			tblDLInvoiceLine.VATCode,")
        sb.AppendLine("			tblDLInvoiceLine.VATRate,")
        sb.AppendLine("			tblDLInvoiceLine.Cost,")
        sb.AppendLine("			tblDLInvoiceLine.Subsidy,")
        sb.AppendLine("			tblDLInvoiceLine.SubsidyAmt,")
        sb.AppendLine("			tblSubsidy.SubsidyDsc as Subsidy_SubsidyDsc,")
		sb.AppendLine("			tblDLInvoiceLine.SubsidyTransLineID,")
		sb.AppendLine("			tblDLInvoiceLine.Bursary1,")
        sb.AppendLine("			tblDLInvoiceLine.Bursary1Amt,")
        ' tblBursary is joined twice under the aliases tblBursary1 and tblBursary2, so each
        ' bursary slot on the line gets its own description column.
        sb.AppendLine("			tblBursary1.BursaryDsc as Bursary1_BursaryDsc,")
        sb.AppendLine("			tblDLInvoiceLine.Bursary2,")
        sb.AppendLine("			tblDLInvoiceLine.Bursary2Amt,")
        sb.AppendLine("			tblBursary2.BursaryDsc as Bursary2_BursaryDsc,")
        sb.AppendLine("			tblDLInvoiceLine.Remission,")
        sb.AppendLine("			tblDLInvoiceLine.RemissionAmt,")
        sb.AppendLine("			tblRemission.RemissionDsc as Remission_RemissionDsc,")
        sb.AppendLine("			tblDLInvoiceLine.DiscountCodeID,")
        sb.AppendLine("			tblDLInvoiceLine.DiscountCodeAmt,")
        sb.AppendLine("			tblDiscountCode.DiscountCodeDsc as DiscountCodeID_DiscountCodeDsc,")
        sb.AppendLine("			tblDLInvoiceLine.DiscountDsc,")
        sb.AppendLine("			tblDLInvoiceLine.SiblingDiscount,")
        sb.AppendLine("			tblDLInvoiceLine.MultiDiscount,")
        sb.AppendLine("			tblDLInvoiceLine.Discount,")
        sb.AppendLine("			tblDLInvoiceLine.GoodsValue,")
        sb.AppendLine("			tblDLInvoiceLine.VATValue,")
        sb.AppendLine("			tblDLInvoiceLine.Narrative,")
        sb.AppendLine("			tblDLInvoiceLine.LedgerCode,")
        sb.AppendLine("			LedgerCodeDsc as LedgerCode_LedgerCodeDsc,")
        sb.AppendLine("			LedgerCodeRef as LedgerCode_LedgerCodeRef,")
        sb.AppendLine("			tblDLInvoice.CreatedBy,")
        sb.AppendLine("			tblDLInvoiceLine.ServiceType,")
        sb.AppendLine("			tblServiceType.ServiceTypeCategory,")
        sb.AppendLine("			tblDLInvoiceLine.SourceType,")
        sb.AppendLine("			tblDLInvoiceLine.SourceID,")
        sb.AppendLine("			tblDLInvoiceLine.ActivityRate,")
        sb.AppendLine("			tblActivityRate.ActivityRateDsc,")
        sb.AppendLine("			tblDLInvoice.TransNo,")
        sb.AppendLine("			tblDLInvoice.Debtor,")
        sb.AppendLine("			tblDLInvoice.TransValue,")
        sb.AppendLine("			tblDLInvoice.PaidValue,")
		sb.AppendLine("			tblDLInvoice.Status as InvoiceStatus,")
		sb.AppendLine("			tblDLInvoice.OrderNo,")
		sb.AppendLine("			tblDLInvoice.InvoiceHeading,")
		sb.AppendLine("			tblDLInvoice.AcademicYear,")
        sb.AppendLine("			tblDLInvoice.InvoiceType,")
		sb.AppendLine("			tblDLInvoiceLine.PupilID,")
		sb.AppendLine("			tblContact.FirstName,")
		sb.AppendLine("			tblContact.LastName,")
		sb.AppendLine("			tblDLInvoice.Tags,")
		sb.AppendLine("			tblAcademicYear.AcademicYearNo,")
		sb.AppendLine("			tblAcademicYear.AcademicYearDsc,")
		sb.AppendLine("			tblAcademicYearTerm.AcademicYearTermDsc,")
        sb.AppendLine("			tblAcademicYearTerm.TermNo")
        sb.AppendLine("			  from tblDLInvoiceLine")
        ' A line appears in the view only when its invoice, ledger code, VAT code, service type
        ' and the invoice's academic year rows all exist. A missing row in any of these drops the
        ' line from the view entirely.
        sb.AppendLine("				  inner join tblDLInvoice on tblDLInvoice.TransID=tblDLInvoiceLine.TransID")
        sb.AppendLine("				  inner join tblLedgerCode on tblLedgerCode.LedgerCode=tblDLInvoiceLine.LedgerCode")
        ' No tblVATCode column is selected, so this join only decides which lines appear.
        sb.AppendLine("				  inner join tblVATCode on tblVATCode.VATCode=tblDLInvoiceLine.VATCode")
        sb.AppendLine("				  inner join tblServiceType on tblServiceType.ServiceType=tblDLInvoiceLine.ServiceType")
		sb.AppendLine("				  inner join tblAcademicYear on tblAcademicYear.AcademicYear=tblDLInvoice.AcademicYear")
		' Left joins keep lines whose optional links are NULL or unmatched; the joined columns
		' then come back NULL. For example, a line with Bursary1 NULL still appears, with
		' Bursary1_BursaryDsc NULL.
		sb.AppendLine("				  left join tblContact on tblContact.ContactID=tblDLInvoiceLine.PupilID")
		sb.AppendLine("				  left join tblBursary tblBursary1 on tblBursary1.Bursary=tblDLInvoiceLine.Bursary1")
		sb.AppendLine("				  left join tblBursary tblBursary2 on tblBursary2.Bursary=tblDLInvoiceLine.Bursary2")
		sb.AppendLine("				  left join tblSubsidy on tblSubsidy.Subsidy=tblDLInvoiceLine.Subsidy")
        sb.AppendLine("				  left join tblRemission on tblRemission.Remission=tblDLInvoiceLine.Remission")
        sb.AppendLine("				  left join tblDiscountCode on tblDiscountCode.DiscountCodeID=tblDLInvoiceLine.DiscountCodeID")
        sb.AppendLine("				  left join tblActivityRate on tblActivityRate.ActivityRate=tblDLInvoiceLine.ActivityRate")
        sb.AppendLine("				  left join tblAcademicYearTerm on tblAcademicYearTerm.AcademicYearTerm=tblDLInvoice.AcademicYearTerm")
        sb.AppendLine("")
        sb.AppendLine("")
        ls.Add(sb.ToString())
        ' The 11 stored here is the same value as the Version line written into the view script
        ' above.
        ls.Add("Insert into tblSyncTables values ('vw_DLInvoiceLine',11)")

        Return ls
    End Function


    ''' <summary>
    ''' The line's key, by which it is read and saved: its TransLineID.
    ''' </summary>
    Public Function ID() As Guid
        ' The constructor assigns a new Guid, so this is not Guid.Empty on a freshly built line
        ' unless TransLineID has been set to it.
        Return TransLineID
    End Function

End Class

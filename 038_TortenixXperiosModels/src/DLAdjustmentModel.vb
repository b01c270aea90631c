' Describes one adjustment transaction as a set of serializable properties and builds the SQLite
' statements that create the table holding such rows. GetCreateSQLite returns the statements in
' the order they must run: the CREATE TABLE, then seventeen indexes on that table, then two
' statements that register the table in tblSyncTables. The column list mirrors the properties.
' Nullable properties map to NULL columns, and the others map to Not NULL columns, so both sides
' must change together when a field is added.
Imports System.Text
Imports Tortenix.Xperios.Core
Imports System.ComponentModel
Public Class DLAdjustmentModel
    Inherits ListBaseModel
    ''' <summary>
    ''' Status values are single-character string constants rather than an Enum, so Status is stored
    ''' and compared as text such as "A", not as a number.
    ''' </summary>
    Public Class StatusEnum
        Public Const Authorised As String = "A"
        Public Const Pending As String = "P"
        Public Const Rejected As String = "R"
    End Class
    ''' <summary>
    ''' The numbers are stored as-is in the tinyint SourceType column, so the gaps (8 to 10 and 14)
    ''' must stay as they are, and existing members must not be renumbered. The Description
    ''' attribute supplies the display text for each member.
    ''' </summary>
    Public Enum SourceTypeEnum
        <Description("Manual")> Manual = 0
        <Description("Tuition Charge")> TuitionCharge = 1
        <Description("Group Membership")> GroupMembership = 2
        <Description("Hire Charge")> HireCharge = 3
        <Description("School Contract")> SchoolContract = 4
        <Description("Tuition Subsidy")> TuitionSubsidy = 5
        <Description("Hire Subsidy")> HireSubsidy = 6
        <Description("SLA")> SLA = 7
        <Description("Audition")> Audition = 11
        <Description("Event Charge")> EventCharge = 12
        <Description("Study Charge")> StudyCharge = 13
        <Description("Exam Session Charge")> ExamSessionCharge = 15
        <Description("Group Membership Extra")> GroupMembershipExtra = 16
        <Description("Event Extra")> EventExtra = 17
        <Description("Exam Session Accompanist")> ExamSessionAccompanist = 18
        <Description("Delivery Charge")> DeliveryCharge = 19

    End Enum
    ''' <summary>
    ''' Every new instance gets a fresh Guid, so a model built in code already has a distinct
    ''' primary key before it is saved.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property TransID As Guid = System.Guid.NewGuid()
    <Runtime.Serialization.DataMember()> Public Property TransNo As Integer = 0
    <Runtime.Serialization.DataMember()> Public Property TransType As Integer = 0
    ''' <summary>
    ''' Defaults to the local time at which the instance is constructed, not the time it is saved.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property TransDate As Date = Date.Now()
    <Runtime.Serialization.DataMember()> Public Property Debtor As Guid = System.Guid.Empty
    ''' <summary>
    ''' New adjustments start as Authorised unless the caller sets Pending or Rejected.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property Status As String = StatusEnum.Authorised
    <Runtime.Serialization.DataMember()> Public Property AcademicYear As Guid = System.Guid.Empty
    ''' <summary>
    ''' Nullable Guid properties like this one correspond to NULL columns, while non-nullable ones
    ''' default to Guid.Empty so that their Not NULL columns always receive a value.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property AcademicYearTerm As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property InvoiceTransID As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()> Public Property Tags As String = ""
    <Runtime.Serialization.DataMember()> Public Property CreatedBy As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()> Public Property AuthorisedDate As Date? = Nothing
    <Runtime.Serialization.DataMember()> Public Property AuthorisedBy As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property CreditReason As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property VATCode As Guid = System.Guid.Empty
    ''' <summary>
    ''' Decimal amounts map to money or decimal columns in the schema below.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property VATRate As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property Cost As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property Subsidy As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property SubsidyAmt As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property SubsidyTransLineID As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property Bursary1 As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property Bursary2 As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property Bursary1Amt As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property Bursary2Amt As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property Remission As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property RemissionAmt As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property DiscountCodeID As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property DiscountCodeAmt As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property DiscountDsc As String = ""
    <Runtime.Serialization.DataMember()> Public Property SiblingDiscount As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property MultiDiscount As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property Discount As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property GoodsValue As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property VATValue As Decimal = 0
    <Runtime.Serialization.DataMember()> Public Property Narrative As String = ""
    <Runtime.Serialization.DataMember()> Public Property LedgerCode As Guid = System.Guid.Empty
    <Runtime.Serialization.DataMember()> Public Property AdjReason As String = ""
    <Runtime.Serialization.DataMember()> Public Property ServiceType As Guid = System.Guid.Empty
    ''' <summary>
    ''' Holds a SourceTypeEnum value narrowed to Byte. Every current member is 19 or less, which
    ''' fits both Byte and the tinyint column.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property SourceType As Byte = 0
    <Runtime.Serialization.DataMember()> Public Property SourceID As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property ActivityRate As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property PupilID As Guid? = Nothing
    <Runtime.Serialization.DataMember()> Public Property Reference As String = ""
    <Runtime.Serialization.DataMember()> Public Property ExportedDate As Date? = Nothing
    ''' <summary>
    ''' Builds the DDL for either the normal table or, when UseMasterDatabase is True, a copy whose
    ''' name ends in "Master" (tblDLAdjustmentMaster). Both tables share an identical schema. The
    ''' CREATE TABLE has no IF NOT EXISTS, so the caller must run the list only where the table is
    ''' absent.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblDLAdjustment"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        Dim lst As New List(Of String)
        Dim str As New System.Text.StringBuilder
        ' TableName is concatenated straight into the SQL text. It comes only from the constant
        ' above plus the optional suffix.
        str.AppendLine("CREATE TABLE " & TableName & "(")
        ' Guids are stored as text, so lookups must compare against the same string form the rows
        ' were written with.
        str.AppendLine("  [TransID] [text]  Not NULL Primary Key, ")
        ' SQLite assigns storage by type affinity, so declared types such as smallint, nvarchar
        ' and money do not enforce sizes or precision. A smallint TransNo can therefore hold any
        ' Integer value.
        str.AppendLine("  [TransNo] [smallint]  Not NULL, ")
        str.AppendLine("  [TransType] [smallint]  Not NULL, ")
        str.AppendLine("  [TransDate] [datetime]  Not NULL, ")
        str.AppendLine("  [Debtor] [text]  Not NULL, ")
        str.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        str.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        str.AppendLine("  [AcademicYearTerm] [text]  NULL, ")
        str.AppendLine("  [InvoiceTransID] [text]  Not NULL, ")
        str.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        str.AppendLine("  [CreatedBy] [text]  Not NULL, ")
        str.AppendLine("  [AuthorisedDate] [datetime]  NULL, ")
        str.AppendLine("  [AuthorisedBy] [text]  NULL, ")
        str.AppendLine("  [CreditReason] [text]  NULL, ")
        str.AppendLine("  [VATCode] [text]  Not NULL, ")
        str.AppendLine("  [VATRate] [decimal]  Not NULL, ")
        str.AppendLine("  [Cost] [money]  Not NULL, ")
        str.AppendLine("  [Subsidy] [text]  NULL, ")
        str.AppendLine("  [SubsidyAmt] [money]  Not NULL, ")
        str.AppendLine("  [SubsidyTransLineID] [text]  NULL, ")
        str.AppendLine("  [Bursary1] [text]  NULL, ")
        str.AppendLine("  [Bursary2] [text]  NULL, ")
        str.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
        str.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
        str.AppendLine("  [Remission] [text]  NULL, ")
        str.AppendLine("  [RemissionAmt] [money]  Not NULL, ")
        str.AppendLine("  [DiscountCodeID] [text]  NULL, ")
        str.AppendLine("  [DiscountCodeAmt] [money]  Not NULL, ")
        str.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
        str.AppendLine("  [SiblingDiscount] [money]  Not NULL, ")
        str.AppendLine("  [MultiDiscount] [money]  Not NULL, ")
        str.AppendLine("  [Discount] [money]  Not NULL, ")
        str.AppendLine("  [GoodsValue] [money]  Not NULL, ")
        str.AppendLine("  [VATValue] [money]  Not NULL, ")
        str.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        str.AppendLine("  [LedgerCode] [text]  Not NULL, ")
        str.AppendLine("  [AdjReason] [nvarchar]  Not NULL, ")
        str.AppendLine("  [ServiceType] [text]  Not NULL, ")
        str.AppendLine("  [SourceType] [tinyint]  Not NULL, ")
        str.AppendLine("  [SourceID] [text]  NULL, ")
        str.AppendLine("  [ActivityRate] [text]  NULL, ")
        str.AppendLine("  [PupilID] [text]  NULL, ")
        str.AppendLine("  [Reference] [nvarchar]  Not NULL, ")
        str.AppendLine("  [ExportedDate] [datetime]  NULL, ")
        ' These three columns have no matching property in this class. RecordDeleted is Not NULL
        ' with no default, so every insert must supply it explicitly.
        str.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        str.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ' The final column closes the column list without a trailing comma.
        str.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lst.Add(str.ToString())
        ' A fresh builder per index keeps each list entry to exactly one statement, so the caller
        ' can execute them one at a time.
        str = New System.Text.StringBuilder
        ' Index names are prefixed with the table name, so the Master and non-Master tables can
        ' live in one database without their index names clashing.
        str.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_AcademicYearTerm On " & TableName & " (AcademicYearTerm)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_ActivityRate On " & TableName & " (ActivityRate)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_Bursary1 On " & TableName & " (Bursary1)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_Bursary2 On " & TableName & " (Bursary2)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_CreditReason On " & TableName & " (CreditReason)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_DiscountCodeID On " & TableName & " (DiscountCodeID)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        ' The composite index serves queries that filter on both the debtor and the invoice a row
        ' belongs to.
        str.AppendLine("CREATE INDEX " & TableName & "_DebtorInvoiceTransID On " & TableName & " (Debtor,InvoiceTransID)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_LedgerCode On " & TableName & " (LedgerCode)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_Remission On " & TableName & " (Remission)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_Subsidy On " & TableName & " (Subsidy)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_CreatedBy On " & TableName & " (CreatedBy)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_AuthorisedBy On " & TableName & " (AuthorisedBy)")
        lst.Add(str.ToString())
        str = New System.Text.StringBuilder
        str.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
        lst.Add(str.ToString())
        ' Deleting before inserting leaves exactly one tblSyncTables row for this table, even when
        ' the list is run again after the table has been dropped and recreated.
        lst.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' The VALUES clause has no column list, so tblSyncTables must have exactly two columns, in
        ' the order name then the numeric value.
        lst.Add("Insert into tblSyncTables values ('" & TableName & "',4)")
        ' The list holds 20 statements: one CREATE TABLE, seventeen CREATE INDEX and two
        ' tblSyncTables statements, in the order they must be executed.
        Return lst
    End Function
End Class

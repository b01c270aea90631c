' Describes a payment plan keyed to a Debtor and an AcademicYear, with an optional
' AcademicYearTerm and stored card reference fields, and builds the SQLite statements for its
' table. GetCreateSQLite returns, in run order, the CREATE TABLE, four indexes and the
' tblSyncTables delete and insert that register the table with the value 1. The nested
' InstallmentOptionEnum and StatusEnum hold the letter codes for InstallmentOption and Status, and
' InvoiceTypeEnum holds the numbers for InvoiceType. The property defaults "M", "A" and 1 match
' Monthly, Active and YearlyInvoice.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text
Imports System.ComponentModel

Public Class PaymentScheduleModel
  Inherits ListBaseModel

#Region "Properties"

  <DataMember()>
  Public Property PaymentSchedule As Guid = Guid.NewGuid

  <DataMember()>
  Public Property Debtor As Guid = Guid.Empty

  <DataMember()>
  Public Property InvoiceType As Byte = 1

  <DataMember()>
  Public Property InstallmentOption As String = "M"

  <DataMember()>
  Public Property Status As String = "A"

  <DataMember()>
  Public Property AcademicYear As Guid = Guid.Empty

  ''' <summary>
  ''' Nothing here matches the NULL AcademicYearTerm column; every other Guid column is Not NULL and
  ''' uses Guid.Empty when unset.
  ''' </summary>
  <DataMember()>
  Public Property AcademicYearTerm As Guid? = Nothing

  <DataMember()>
  Public Property CardAttached As Boolean = False

  <DataMember()>
  Public Property CustomerRef As String = ""

  <DataMember()>
  Public Property CardTransRef As String = ""

  <DataMember()>
  Public Property Last4Digits As String = ""

  <DataMember()>
  Public Property CardType As String = ""

  <DataMember()>
  Public Property Expires As String = ""

#End Region

#Region "Constructors"

  ''' <summary>
  ''' Builds the same statement list whichever table name is chosen; only the table name and the
  ''' index names change.
  ''' </summary>
  Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String = "tblPaymentSchedule"

    If UseMasterDatabase Then
      ' The Master name also prefixes the four index names, so tblPaymentScheduleMaster_Debtor and
      ' tblPaymentSchedule_Debtor don't collide.
      TableName = TableName & "Master"
    End If

    Dim SB As StringBuilder
    Dim SQL As New List(Of String)

    SB = New StringBuilder

    SB.AppendLine("CREATE TABLE " & TableName & "(")
    SB.AppendLine("  [PaymentSchedule] [text]  Not NULL Primary Key, ")
    SB.AppendLine("  [Debtor] [text]  Not NULL, ")
    SB.AppendLine("  [InvoiceType] [tinyint]  Not NULL, ")
    SB.AppendLine("  [InstallmentOption] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Status] [nchar]  Not NULL, ")
    SB.AppendLine("  [AcademicYear] [text]  Not NULL, ")
    SB.AppendLine("  [AcademicYearTerm] [text]  NULL, ")
    SB.AppendLine("  [CardAttached] [bit]  Not NULL, ")
    SB.AppendLine("  [CustomerRef] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [CardTransRef] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Last4Digits] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [CardType] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Expires] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

    SQL.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")

    SQL.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_AcademicYearTerm On " & TableName & " (AcademicYearTerm)")

    SQL.Add(SB.ToString)

    SB = New StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")

    SQL.Add(SB.ToString)

    SB = New StringBuilder
    ' SQLite can use a composite index only from its leftmost columns. This one therefore serves
    ' filters on Status, on Status plus InvoiceType, and so on in that order. Reordering the
    ' column list changes which queries it helps.
    SB.AppendLine("CREATE INDEX " & TableName & "_StatusInvoiceTypeCardTransRefDebtorCustomerRefLast4Digits On " & TableName & " (Status,InvoiceType,CardTransRef,Debtor,CustomerRef,Last4Digits)")

    SQL.Add(SB.ToString)

    ' Deleting first makes the registration repeatable: a second run still leaves exactly one
    ' tblSyncTables row for this table.
    SQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    SQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return SQL

  End Function

#End Region

  ''' <summary>
  ''' These are plain String constants, so they compare directly with the String InstallmentOption
  ''' property.
  ''' </summary>
  Public Class InstallmentOptionEnum
    Public Const Monthly As String = "M"
    Public Const Termly As String = "T"

  End Class

  Public Class StatusEnum
    Public Const Active As String = "A"
    Public Const Cancelled As String = "C"
    Public Const EndOfSchedule As String = "E"
    Public Const Hold As String = "H"
    Public Const ModifiedSchedule As String = "M"
    Public Const NewSchedule As String = "N"
    Public Const Processing As String = "P"

  End Class

  ''' <summary>
  ''' Values are not contiguous (1, 2, 3, 4, 11, 12, 13, 15) and all fit the Byte property. The
  ''' numbers are stored, so the gaps and values must stay as they are.
  ''' </summary>
  Public Enum InvoiceTypeEnum
    <Description("Yearly Invoice")>
    YearlyInvoice = 1
    <Description("Audition")>
    AuditionInvoice = 11
    <Description("Event")>
    EventInvoice = 12
    <Description("Study")>
    StudyInvoice = 13
    <Description("Exams Sessions")>
    ExamSessionInvoice = 15
    ''' <summary>
    ''' The members are declared out of numeric order, but each has an explicit value. Moving a line
    ''' therefore changes no stored number, while editing a value does.
    ''' </summary>
    <Description("Termly Invoice")>
    TermlyInvoice = 2
    <Description("School Invoice")>
    SchoolInvoice = 4
    ''' <summary>
    ''' The Description text can be read through System.ComponentModel for display; the stored Byte
    ''' is still the number, 3 here.
    ''' </summary>
    <Description("Weekly Direct Debit")>
    WeeklyDirectDebit = 3

  End Enum


End Class

' Builds a receipt record that can be serialized through its DataMember properties, and produces
' the SQLite statements that create its table. GetCreateSQLite returns an ordered list of
' statements: the CREATE TABLE first, then five indexes on it, then the two statements that
' register the table in tblSyncTables. The caller must run them in list order, because the indexes
' and the sync row name a table that only exists once the first statement has run.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text

''' <summary>
''' Model represents a DLReceipt record within the database
''' </summary>
Public Class DLReceiptModel
    Inherits LedgerTransactionModel

#Region "Properties"
    '''<Summary>
    ''' Gets or sets the TransNo
    '''</Summary>
    <DataMember()>
    Public Property TransNo As Integer = 0
    '''<Summary>
    ''' Gets or sets the TransValue
    '''</Summary>
    <DataMember()>
    Public Property TransValue As Decimal = 0.0
    '''<Summary>
    ''' Gets or sets the ReceiptType
    '''</Summary>
    <DataMember()>
    Public Property ReceiptType As Byte = ReceiptTypeEnum.Cash
    '''<Summary>
    ''' Gets or sets the ChequeNo
    '''</Summary>
    <DataMember()>
    Public Property ChequeNo As String = ""
    '''<Summary>
    ''' Gets or sets the Debtor
    '''</Summary>
    <DataMember()>
    Public Property Debtor As Guid = Guid.Empty
    '''<Summary>
    ''' Gets or sets the InvoiceTransID
    '''</Summary>
    <DataMember()>
    Public Property InvoiceTransID As Guid = Guid.Empty
    '''<Summary>
    ''' Gets or sets the CardTransaction
    '''</Summary>
    <DataMember()>
    Public Property CardTransaction As Guid? = Nothing
    ''' <summary>
    ''' Defaults to an empty string rather than Nothing because the PaySlipNo column is Not NULL,
    ''' while PaySlipDate below stays nullable to match its NULL column.
    ''' </summary>
    <DataMember()>
    Public Property PaySlipNo As String = ""
    <DataMember()>
    Public Property PaySlipDate As Date? = Nothing
    '''<Summary>
    ''' Gets or sets the AcademicYear
    '''</Summary>
    <DataMember()>
    Public Property AcademicYear As Guid? = Nothing

    ''' <summary>
    ''' Receipt status codes are single letters kept in the nvarchar Status column; the letters are
    ''' read per model, since "R" here means Rejected but means Review in the invoice model.
    ''' </summary>
    Public Class StatusEnum
        Public Const Authorised As String = "A"
        Public Const Disputed As String = "D"
        Public Const Failed As String = "F"
        Public Const Normal As String = "N"
        Public Const Pending As String = "P"
        Public Const Rejected As String = "R"
    End Class
#End Region

    ''' <summary>
    ''' Stored as the Byte ReceiptType and the tinyint column, so these numbers are persisted values
    ''' and must not be renumbered; 7 is not assigned.
    ''' </summary>
    Public Enum ReceiptTypeEnum
        <Description("Cash")> Cash = 0
        <Description("Cheque")> Cheque = 1
        <Description("DirectDebit")> DirectDebit = 2
        <Description("Card")> Card = 3
        <Description("Online")> Online = 4
        <Description("Other")> Other = 5
        <Description("Transfer")> Transfer = 6
        <Description("Returned")> Returned = 8
        <Description("None")> None = 9
    End Enum

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Gets the SQLite table creation command
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        ' With UseMasterDatabase True the name becomes "tblDLReceiptMaster", and every index name
        ' and the sync row are built from it, so both tables can exist side by side.
        Dim TableName As String = "tblDLReceipt"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim Response As New List(Of String)

        ' RecordDeleted, ModifiedDateTime and LastSyncDateTime have no property in this class, yet
        ' RecordDeleted is Not NULL, so any insert must supply it.
        Dim S As StringBuilder = New StringBuilder()
        S.AppendLine("CREATE TABLE " & TableName & "(")
        S.AppendLine("  [TransID] [text]  Not NULL Primary Key, ")
        S.AppendLine("  [TransNo] [int]  Not NULL, ")
        S.AppendLine("  [TransDate] [datetime]  Not NULL, ")
        S.AppendLine("  [TransValue] [money]  Not NULL, ")
        S.AppendLine("  [ReceiptType] [tinyint]  Not NULL, ")
        S.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        S.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        S.AppendLine("  [ChequeNo] [nvarchar]  Not NULL, ")
        S.AppendLine("  [Debtor] [text]  Not NULL, ")
        S.AppendLine("  [InvoiceTransID] [text]  Not NULL, ")
        S.AppendLine("  [CardTransaction] [text]  NULL, ")
        S.AppendLine("  [PaySlipNo] [nvarchar]  Not NULL, ")
        S.AppendLine("  [PaySlipDate] [datetime]  NULL, ")
        S.AppendLine("  [AcademicYear] [text]  NULL, ")
        S.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        S.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        S.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_CardTransaction On " & TableName & " (CardTransaction)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        ' Composite index for finding a debtor's receipts against one invoice.
        S.AppendLine("CREATE INDEX " & TableName & "_DebtorInvoiceTransID On " & TableName & " (Debtor,InvoiceTransID)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_TransNo On " & TableName & " (TransNo)")
        Response.Add(S.ToString())

        ' Deleting before inserting means a rerun leaves one registration row for this table name
        ' rather than two; the invoice table registers with 3 where this one uses 1.
        Response.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Response.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        ' Eight statements in all: one table, five indexes and two sync-table statements.
        Return Response
    End Function

End Class

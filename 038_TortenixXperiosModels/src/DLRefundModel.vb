' Holds a debtor refund as a serialisable ledger record with a list of refund lines, and builds
' the SQLite schema that stores it. GetCreateSQLite returns the statements in the order they must
' run: the table, then four indexes on that table, then the row that registers the table in
' tblSyncTables. AddDLRefundLine copies the refund's TransID into each new line, so TransID must
' be set before lines are added. StatusEnum supplies the one-letter codes kept in the Status
' column.
Imports System.Runtime.Serialization
Imports System.Text

Public Class DLRefundModel
    Inherits LedgerTransactionModel
    <DataMember>
    Public Property TransNo As Integer = 0
    <DataMember>
    Public Property TransValue As Decimal = 0
    <DataMember>
    Public Property Debtor As Guid = Guid.Empty
    <DataMember>
    Public Property InvoiceTransID As Guid = Guid.Empty
    <DataMember>
    Public Property CreatedBy As Guid = Guid.Empty
    <DataMember>
    Public Property AuthorisedDate As DateTime? = Nothing
    <DataMember>
    Public Property AuthorisedBy As Guid? = Nothing
    <DataMember>
    Public Property DLRefundLineModels As List(Of DLRefundLineModel) = New List(Of DLRefundLineModel)
    ''' <summary>
    ''' Returns seven statements: CREATE TABLE, four CREATE INDEX, then a delete and an insert on
    ''' tblSyncTables. The indexes must follow the table they name. Deleting first leaves one
    ''' registration row per table however often the list is run. With UseMasterDatabase True the
    ''' names become tblDLRefundMaster and tblDLRefundMaster_Debtor, and so on.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim SQLs As New List(Of String)

        Dim TableName = "tblDLRefund"
        If (UseMasterDatabase = True) Then TableName = TableName & "Master"

        Dim SB As StringBuilder

        SB = New StringBuilder

        SB.AppendLine("CREATE TABLE " & TableName & "(")
        ' TransID, TransDate, Narrative and Status have no property declared in this class;
        ' TransID is inherited, as AddDLRefundLine reads Me.TransID.
        SB.AppendLine("  [TransID] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [TransNo] [smallint]  Not NULL, ")
        SB.AppendLine("  [TransDate] [datetime]  Not NULL, ")
        SB.AppendLine("  [TransValue] [money]  Not NULL, ")
        SB.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Debtor] [text]  Not NULL, ")
        SB.AppendLine("  [InvoiceTransID] [text]  Not NULL, ")
        SB.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [CreatedBy] [text]  Not NULL, ")
        ' AuthorisedDate and AuthorisedBy are the only nullable data columns, matching their
        ' nullable properties.
        SB.AppendLine("  [AuthorisedDate] [datetime]  NULL, ")
        SB.AppendLine("  [AuthorisedBy] [text]  NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_DebtorInvoiceTransID On " & TableName & " (Debtor,InvoiceTransID)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_AuthorisedBy On " & TableName & " (AuthorisedBy)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_CreatedBy On " & TableName & " (CreatedBy)")
        SQLs.Add(SB.ToString)
        SQLs.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        SQLs.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return SQLs
    End Function
    Public Function AddDLRefundLine() As DLRefundLineModel
        Dim SLModel As New DLRefundLineModel
        ' The TransID is copied when the line is created, so changing the refund's TransID later
        ' leaves existing lines holding the old value.
        SLModel.TransID = Me.TransID

        DLRefundLineModels.Add(SLModel)
        Return SLModel
    End Function

    ''' <summary>
    ''' True while the refund is new: added and not yet saved.
    ''' </summary>
    Public Function IsNew() As Boolean
        Return IsAdded()
    End Function

    ''' <summary>
    ''' These single letters are the values stored in the Status column.
    ''' </summary>
    Public Class StatusEnum
        Public Const Authorised As String = "A"
        Public Const Creating As String = "C"
        Public Const Failed As String = "F"
        Public Const Pending As String = "P"
        Public Const Rejected As String = "R"
    End Class
    Sub New()
        MyBase.New()
    End Sub
End Class

Imports System.Runtime.Serialization
Imports System.Text

''' <summary>
''' Model represents a DLJournal record within the database
''' </summary>
Public Class DLJournalModel
    Inherits LedgerTransactionModel

#Region "Properties"
    '''<Summary>
    ''' Gets or sets the TransNo
    '''</Summary>
    <DataMember()>
    Public Property TransNo As Integer = 0
    '''<Summary>
    ''' Gets or sets the Debtor
    '''</Summary>
    <DataMember()>
    Public Property Debtor As Guid = Guid.Empty
    '''<Summary>
    ''' Gets or sets the TransValue
    '''</Summary>
    <DataMember()>
    Public Property TransValue As Decimal = 0.0
    '''<Summary>
    ''' Gets or sets the AcademicYear
    '''</Summary>
    <DataMember()>
    Public Property AcademicYear As Guid? = Nothing
    '''<Summary>
    ''' Gets or sets the AcademicYearTerm
    '''</Summary>
    <DataMember()>
    Public Property AcademicYearTerm As Guid? = Nothing
    '''<Summary>
    ''' Gets or sets the InvoiceTransID
    '''</Summary>
    <DataMember()>
    Public Property InvoiceTransID As Guid = Guid.Empty
#End Region

    ''' <summary>
    ''' Gets the SQLite table creation command
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        ' The table name is "tblDLJournal", or "tblDLJournalMaster" when UseMasterDatabase is
        ' True. The indexes and the sync registration below use the same name, so the two
        ' databases each get their own table.
        Dim TableName As String = "tblDLJournal"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        ' The commands must run in list order, because each index needs the table to exist
        ' first.
        Dim Response As New List(Of String)

        Dim S As StringBuilder = New StringBuilder()
        ' CREATE TABLE has no IF NOT EXISTS, so this list fails on a database that already
        ' holds the table.
        S.AppendLine("CREATE TABLE " & TableName & "(")
        S.AppendLine("  [TransID] [text]  Not NULL Primary Key, ")
        S.AppendLine("  [TransNo] [int]  Not NULL, ")
        S.AppendLine("  [TransDate] [datetime]  Not NULL, ")
        S.AppendLine("  [Debtor] [text]  Not NULL, ")
        S.AppendLine("  [TransValue] [money]  Not NULL, ")
        S.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        S.AppendLine("  [AcademicYear] [text]  NULL, ")
        S.AppendLine("  [AcademicYearTerm] [text]  NULL, ")
        S.AppendLine("  [InvoiceTransID] [text]  Not NULL, ")
        S.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        S.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        S.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        ' Index names carry the table name as a prefix because SQLite index names must be
        ' unique within a database. This keeps the Master and non-Master index sets from
        ' clashing.
        S.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_AcademicYearTerm On " & TableName & " (AcademicYearTerm)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransID On " & TableName & " (InvoiceTransID)")
        Response.Add(S.ToString())

        ' Deleting before inserting leaves exactly one tblSyncTables row for this table, even
        ' when the commands are run again.
        Response.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Response.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return Response
    End Function

End Class

' Holds one link between an audition and an exam board under its own Guid key, and builds the
' SQLite statements for the table that stores such links. The caller runs the returned list in
' order: the table first, then its two indexes, then the re-registration in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text

Public Class AuditionExamBoardModel
    Inherits Tortenix.Xperios.Core.ListBaseModel
    <DataMember()> Public Property AuditionExamBoard As Guid
    <DataMember()> Public Property Audition As Guid
    <DataMember()> Public Property ExamBoard As Guid

    Public Sub New()
        ' Each new instance gets a fresh key, while both links stay Guid.Empty, which is non-null
        ' for the Not NULL columns, until the caller sets them.
        AuditionExamBoard = Guid.NewGuid
        Audition = Guid.Empty
        ExamBoard = Guid.Empty

    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblAuditionExamBoard"
        ' With True the name becomes tblAuditionExamBoardMaster, and every index and sync
        ' statement below reuses that suffixed name.
        If UseMasterDatabase Then TableName &= "Master"
        Dim ReturnSQL As New List(Of String)
        Dim sb As New StringBuilder
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [AuditionExamBoard] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [Audition] [text]  Not NULL, ")
        sb.AppendLine("  [ExamBoard] [text]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ReturnSQL.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_Audition On " & TableName & " (Audition)")
        ReturnSQL.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_ExamBoard On " & TableName & " (ExamBoard)")
        ReturnSQL.Add(sb.ToString)
        ' Deleting before inserting leaves exactly one tblSyncTables row for this table name, even
        ' when the statements are run more than once.
        ReturnSQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnSQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")
        Return ReturnSQL
    End Function
End Class

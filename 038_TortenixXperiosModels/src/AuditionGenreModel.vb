' Holds one link between an audition and a genre under its own Guid key, and builds the SQLite
' table and the two indexes that store such links. GetCreateSQLite returns statements meant to run
' in list order, ending with this table's entry in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text

Public Class AuditionGenreModel
    Inherits Tortenix.Xperios.Core.ListBaseModel
    <DataMember()> Public Property AuditionGenre As Guid
    <DataMember()> Public Property Audition As Guid
    <DataMember()> Public Property Genre As Guid

    Public Sub New()
        ' A new Guid makes each instance its own row key, while Audition and Genre remain
        ' Guid.Empty until the caller assigns them.
        AuditionGenre = Guid.NewGuid
        Audition = Guid.Empty
        Genre = Guid.Empty

    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblAuditionGenre"
        ' UseMasterDatabase only adds the suffix, giving tblAuditionGenreMaster, so both variants
        ' share one schema.
        If UseMasterDatabase Then TableName &= "Master"
        Dim ReturnSQL As New List(Of String)
        Dim sb As New StringBuilder
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [AuditionGenre] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [Audition] [text]  Not NULL, ")
        sb.AppendLine("  [Genre] [text]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ReturnSQL.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_Audition On " & TableName & " (Audition)")
        ReturnSQL.Add(sb.ToString)
        sb = New StringBuilder
        ' The index name is built from the table name, so tblAuditionGenreMaster_Genre and
        ' tblAuditionGenre_Genre never collide.
        sb.AppendLine("CREATE INDEX " & TableName & "_Genre On " & TableName & " (Genre)")
        ReturnSQL.Add(sb.ToString)
        ' The delete then the positional insert replace any earlier row for this table name, so
        ' tblSyncTables keeps a single row per table.
        ReturnSQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnSQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")
        Return ReturnSQL
    End Function
End Class

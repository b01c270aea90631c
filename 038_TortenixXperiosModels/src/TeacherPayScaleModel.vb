' Holds a dated pay scale and point assigned to a teacher contract, and builds the SQLite script
' for its table. GetCreateSQLite keeps the same order as the pay claim model: CREATE TABLE, then
' indexes on PayScale and TeacherContract, then a delete and insert that leave one tblSyncTables
' row for the table name, which ends in "Master" when UseMasterDatabase is True.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class TeacherPayScaleModel
    Inherits ListBaseModel
    <DataMember> Public Property TeacherPayscale As System.Guid = System.Guid.NewGuid()
    <DataMember> Public Property TeacherContract As System.Guid = System.Guid.Empty
    ''' <summary>
    ''' Date.Now is taken at construction, so EffectiveDate defaults to the creation moment,
    ''' including the time of day.
    ''' </summary>
    <DataMember> Public Property EffectiveDate As Date = Date.Now
    <DataMember> Public Property PayScale As System.Guid = System.Guid.Empty
    <DataMember> Public Property PayScalePoint As Byte = 0

    Public Shared Shadows Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblTeacherPayScale"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim TheseCommands As New List(Of String)
        Dim sb As New StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TeacherPayscale] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [TeacherContract] [text]  Not NULL, ")
        sb.AppendLine("  [EffectiveDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [PayScale] [text]  Not NULL, ")
        sb.AppendLine("  [PayScalePoint] [tinyint]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        TheseCommands.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_PayScale On " & TableName & " (PayScale)")
        TheseCommands.Add(sb.ToString)
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & TableName & "_TeacherContract On " & TableName & " (TeacherContract)")
        TheseCommands.Add(sb.ToString)
        TheseCommands.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' This table registers with the value 1, where the pay claim and teaching contract tables
        ' use 2.
        TheseCommands.Add("Insert into tblSyncTables values ('" & TableName & "',1)")
        Return TheseCommands
    End Function

End Class

' Holds a subject's description in one language, keyed by its own Guid and linked to a subject and
' a language, and builds the SQLite script for tblSubjectLanguage or its Master copy.
' GetCreateSQLite returns the table, three indexes and the tblSyncTables registration, in the
' order they must run.
Imports System.Runtime.Serialization

Public Class SubjectLanguageModel
    Inherits Core.ListBaseModel

#Region " Standard Properties "

    <DataMember()> Public Property SubjectLanguage As Guid = Guid.NewGuid
    ''' <summary>
    ''' Subject and Language stay Guid.Empty until assigned, and nothing in the Not NULL schema
    ''' rejects that value.
    ''' </summary>
    <DataMember()> Public Property Subject As Guid = Guid.Empty
    <DataMember()> Public Property Language As Guid = Guid.Empty
    <DataMember()> Public Property SubjectDsc As String = ""

#End Region

    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblSubjectLanguage"
        If UseMasterDatabase Then TableName &= "Master"
        Dim ReturnList As New List(Of String)
        Dim strSQL As New Text.StringBuilder
        strSQL.AppendLine("CREATE TABLE " & TableName & "(")
        strSQL.AppendLine("  [SubjectLanguage] [text]  Not NULL Primary Key, ")
        strSQL.AppendLine("  [Subject] [text]  Not NULL, ")
        strSQL.AppendLine("  [Language] [text]  Not NULL, ")
        strSQL.AppendLine("  [SubjectDsc] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        strSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        strSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_Language On " & TableName & " (Language)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_Subject On " & TableName & " (Subject)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        ' Subject comes first and the row key second, so a lookup by Subject can return
        ' SubjectLanguage from the index without reading the table.
        strSQL.AppendLine("CREATE INDEX " & TableName & "_SubjectSubjectLanguage On " & TableName & " (Subject,SubjectLanguage)")
        ReturnList.Add(strSQL.ToString)

        ' The delete runs before the insert, so the registration row for this table name is
        ' replaced rather than duplicated.
        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList
    End Function

End Class

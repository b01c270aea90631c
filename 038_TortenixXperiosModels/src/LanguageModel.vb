' Holds a language entry with a Guid key, a description, a language code and its own Archive flag.
' It derives from ListBaseModel rather than the record-card base, so it overrides no description,
' table or key members. GetCreateSQLite produces the SQLite table definition and the tblSyncTables
' registration for tblLanguage or, for the master database, tblLanguageMaster.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class LanguageModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property Language As Guid = Guid.NewGuid
    <DataMember()>
    Public Property LanguageDsc As String = ""
    <DataMember()>
     Public Property LanguageCode As String = ""
    <DataMember()>
     Public Property Archive As Boolean = False

    Public Sub New()

    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim sTableName As String = "tblLanguage"

        If UseMasterDatabase Then
            sTableName &= "Master"
        End If

        Dim asSql As New List(Of String)

        Dim sb As New StringBuilder
        sb.AppendLine("CREATE TABLE " & sTableName & "(")
        sb.AppendLine("  [Language] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [LanguageDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [LanguageCode] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")


        asSql.Add(sb.ToString)
        asSql.Add("delete from tblSyncTables where TableName='" & sTableName & "'")
        asSql.Add("Insert into tblSyncTables values ('" & sTableName & "',1)")

        GetCreateSQLite = asSql
    End Function
End Class

' Describes a learning method record made of a Guid key and a description, which it surfaces to
' the record-card base as its display text and unique ID, with tblLearningMethod as its table. The
' shared GetCreateSQLite yields the SQLite schema plus the statements that register the table in
' tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class LearningMethodModel
    Inherits RecordCardBaseModel

    <DataMember()>
    Public Property LearningMethod As Guid = Guid.NewGuid
    <DataMember()>
     Public Property LearningMethodDsc As String = ""

    Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
        Return LearningMethodDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
    Get
            Return "tblLearningMethod"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
        Return LearningMethod
        End Get
    End Property

    Public Sub New()
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim sTableName As String = "tblLearningMethod"

        If UseMasterDatabase Then
            sTableName &= "Master"
        End If

        Dim asSql As New List(Of String)

        Dim sb As New StringBuilder
        ' Column names match the property names, with bracketed types; RecordDeleted is declared
        ' boolean while the other flags use bit.
        sb.AppendLine("CREATE TABLE " & sTableName & "(")
        sb.AppendLine("  [LearningMethod] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [LearningMethodDsc] [nvarchar]  Not NULL, ")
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

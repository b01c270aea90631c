' Models a learning duration record with a Guid key, a description and an integer Position, and
' reports the description, table name and key to the record-card base through overrides.
' GetCreateSQLite returns three statements in order: the CREATE TABLE for tblLearningDuration or
' its Master variant, then removal and re-insertion of that table's tblSyncTables row.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class LearningDurationModel
    Inherits RecordCardBaseModel

    <DataMember()>
    Public Property LearningDuration As Guid = Guid.NewGuid
    <DataMember()>
     Public Property LearningDurationDsc As String = ""
    <DataMember()>
     Public Property Position As Integer = 0

    Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
        Return LearningDurationDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
    Get
            Return "tblLearningDuration"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
        Return LearningDuration
        End Get
    End Property

    Public Sub New()
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim sTableName As String = "tblLearningDuration"

        ' For example, True gives tblLearningDurationMaster, and that suffixed name is used in all
        ' three statements.
        If UseMasterDatabase Then
            sTableName &= "Master"
        End If

        Dim asSql As New List(Of String)

        Dim sb As New StringBuilder
        sb.AppendLine("CREATE TABLE " & sTableName & "(")
        sb.AppendLine("  [LearningDuration] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [LearningDurationDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Position] [int]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")


        asSql.Add(sb.ToString)
        ' The insert gives values by position with no column list, so SQLite requires
        ' tblSyncTables to have exactly two columns, table name first.
        asSql.Add("delete from tblSyncTables where TableName='" & sTableName & "'")
        asSql.Add("Insert into tblSyncTables values ('" & sTableName & "',1)")

        GetCreateSQLite = asSql
    End Function

End Class

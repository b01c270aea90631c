' Represents a job role record with a Guid key and a description, which it supplies to the
' record-card base as its description and unique ID, naming tblJobRole as its table. The shared
' GetCreateSQLite builds the SQLite table schema and the tblSyncTables registration for it,
' without needing an instance.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class JobRoleModel
    Inherits RecordCardBaseModel

    <DataMember()>
    Public Property JobRole As Guid = Guid.NewGuid
    <DataMember()>
     Public Property JobRoleDsc As String = ""

    Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
        Return JobRoleDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
    Get
            Return "tblJobRole"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
        Return JobRole
        End Get
    End Property

    ''' <summary>
    ''' Archive comes from the base class and is cleared for every new role.
    ''' </summary>
    Public Sub New()
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim sTableName As String = "tblJobRole"

        If UseMasterDatabase Then
            sTableName &= "Master"
        End If

        Dim asSql As New List(Of String)

        Dim sb As New StringBuilder
        sb.AppendLine("CREATE TABLE " & sTableName & "(")
        ' The Guid key is stored as text and is the primary key, while RecordDeleted,
        ' ModifiedDateTime and LastSyncDateTime are columns with no property declared in this
        ' class.
        sb.AppendLine("  [JobRole] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [JobRoleDsc] [nvarchar]  Not NULL, ")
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

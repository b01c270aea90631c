' Holds a named user group as a serializable record card and produces the SQLite statements for
' its table. The three overrides give the base class this record's description, the fixed table
' name "tblUserGroup" and its UserGroup key. GetCreateSQLite follows the same pattern as
' TuitionApplicantModel's version, with one table, no indexes and a tblSyncTables value of 1.
Imports System.Text

''' <summary>
''' Business Model Class for the tblUserGroup table
''' </summary>
Public Class UserGroupModel
    Inherits Core.RecordCardBaseModel


    Private _UserGroup As Guid
    Private _UserGroupDsc As String

    <System.Runtime.Serialization.DataMember()>
    Public Property UserGroup As Guid
        Get
            Return _UserGroup
        End Get
        Set(value As Guid)
            _UserGroup = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property UserGroupDsc As String
        Get
            Return _UserGroupDsc
        End Get
        Set(value As String)
            _UserGroupDsc = value
        End Set
    End Property

    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return UserGroupDsc
        End Get
    End Property

    ''' <summary>
    ''' Stays "tblUserGroup" even when GetCreateSQLite is asked for the Master table.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblUserGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return UserGroup
        End Get
    End Property
    ''' <summary>
    ''' Archive is inherited from the base class. It is assigned 0 here, which lines up with the Not
    ''' NULL Archive column.
    ''' </summary>
    Sub New()

        UserGroup = Guid.NewGuid

        UserGroupDsc = ""
        Archive = 0
    End Sub

    Overloads Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblUserGroup"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim Lines As New List(Of String)

        Dim sb As New StringBuilder()
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [UserGroup] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [UserGroupDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        Lines.Add(sb.ToString)

        ' Deleting before inserting keeps exactly one tblSyncTables row for this table name; 1 is
        ' the value this table registers there.
        Lines.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Lines.Add("Insert into tblSyncTables values ('" & TableName & "',1)")


        Return Lines

    End Function

End Class

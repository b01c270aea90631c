' Describes a teaching group as a record-card model and supplies the SQLite statements that build
' its local table. The overridden record properties give the base class the group's description,
' table name and Guid key, so generic record code can handle the group through them.
' GetCreateSQLite is shared, needs no instance, and returns its statements in the order they must
' run: create the table, then refresh its tblSyncTables row.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class TeachingGroupModel : Inherits RecordCardBaseModel

    <DataMember()>
    Public Property TeachingGroup As System.Guid
    <DataMember()>
    Public Property TeachingGroupDsc As String


    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return TeachingGroupDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblTeachingGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return TeachingGroup
        End Get
    End Property

    Sub New()
        MyBase.New()
        TeachingGroup = Guid.NewGuid
        TeachingGroupDsc = ""
        Archive = False
    End Sub

    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim vTableName As String
        vTableName = "tblTeachingGroup"
        ' Passing True targets the twin table, e.g. tblTeachingGroupMaster, and every returned
        ' statement then uses that name.
        If UseMasterDatabase = True Then
            vTableName = vTableName & "Master"
        End If
        Dim vCommand As New StringBuilder

        Dim vList As New List(Of String)
        vCommand = New StringBuilder
        vCommand.AppendLine("CREATE TABLE " & vTableName & "(")
        vCommand.AppendLine("  [TeachingGroup] [text]  Not NULL Primary Key, ")
        vCommand.AppendLine("  [TeachingGroupDsc] [nvarchar]  Not NULL, ")
        vCommand.AppendLine("  [Archive] [bit]  Not NULL, ")
        vCommand.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        vCommand.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        vCommand.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        vList.Add(vCommand.ToString)
        ' Deleting before inserting leaves one tblSyncTables row for the table even when the
        ' statements run again; this model registers the value 2, where TranslationModel registers
        ' 1.
        vList.Add("delete from tblSyncTables where TableName='" & vTableName & "'")
        vList.Add("Insert into tblSyncTables values ('" & vTableName & "',2)")
        Return vList
    End Function

End Class

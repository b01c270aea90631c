' Defines a faculty record with a generated key, a description and an optional manager reference.
' It supplies the description, table name and unique ID through the record-card overrides.
' GetCreateSQLite returns the scripts that create its SQLite table and register that table in
' tblSyncTables with the value 1.
Imports System.Text
Imports System.Runtime.Serialization

Public Class FacultyModel : Inherits Core.RecordCardBaseModel

    <DataMember>
    Public Property Faculty As Guid = Guid.NewGuid

    <DataMember>
    Public Property FacultyDsc As String = ""

    ''' <summary>
    ''' Nullable so a faculty can have no manager. Nothing matches the Manager column, which allows
    ''' NULL.
    ''' </summary>
    <DataMember>
    Public Property Manager As Guid? = Nothing

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return FacultyDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblFaculty"
        End Get
    End Property
    ''' <summary>
    ''' Returns the same Faculty value that fills the primary key column.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Faculty
        End Get
    End Property

    Public Sub New()
        MyBase.New
        ' Runs after the base constructor, so a new faculty starts unarchived whatever the base
        ' sets.
        Archive = False
    End Sub

    Public Overloads Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim Scripts As New List(Of String)
        Dim SB As StringBuilder
        Dim TableName As String = "tblFaculty"
        ' With True the table becomes tblFacultyMaster, but RecordTypeTable still returns
        ' tblFaculty.
        If UseMasterDatabase Then TableName &= "Master"

        SB = New StringBuilder
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [Faculty] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [FacultyDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Manager] [text]  NULL, ")
        SB.AppendLine("  [Archive] [bit]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Scripts.Add(SB.ToString)


        ' Delete then insert keeps one registration row for this table on reruns.
        Scripts.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Scripts.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return Scripts
    End Function


End Class

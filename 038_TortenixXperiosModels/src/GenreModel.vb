' Defines a genre record with a generated key, a description and an integer position. It exposes
' them through the record-card overrides for description, table name and unique ID.
' GetCreateSQLite returns a CREATE TABLE script and then a delete-and-insert pair that registers
' the table in tblSyncTables with the value 1.
Imports System.Text
Imports System.Runtime.Serialization

Public Class GenreModel : Inherits Core.RecordCardBaseModel

    <DataMember>
    Public Property Genre As Guid = Guid.NewGuid

    <DataMember>
    Public Property GenreDsc As String = ""

    ''' <summary>
    ''' Starts at 0, so new genres share position 0 until a caller assigns one. It is stored in the
    ''' NOT NULL int column.
    ''' </summary>
    <DataMember>
    Public Property Position As Integer = 0

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return GenreDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblGenre"
        End Get
    End Property
    ''' <summary>
    ''' Returns the Genre key that also fills the primary key column.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Genre
        End Get
    End Property

    Public Sub New()
        MyBase.New
        ' Runs after the base constructor, so new genres start unarchived.
        Archive = False
    End Sub

    Public Overloads Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim Scripts As New List(Of String)
        Dim SB As StringBuilder
        Dim TableName As String = "tblGenre"
        ' With True the name becomes tblGenreMaster, while RecordTypeTable keeps returning
        ' tblGenre.
        If UseMasterDatabase Then TableName &= "Master"

        SB = New StringBuilder
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [Genre] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [GenreDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Position] [int]  Not NULL, ")
        SB.AppendLine("  [Archive] [bit]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Scripts.Add(SB.ToString)


        ' Delete before insert keeps a single registration row for this table when the scripts are
        ' run again.
        Scripts.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Scripts.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return Scripts
    End Function

End Class

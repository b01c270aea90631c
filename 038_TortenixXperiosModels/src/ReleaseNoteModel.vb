' Represents one release note as a serializable record card with a Guid key, a description and a
' date, and returns the SQLite statements that create and register its table. The overrides expose
' ReleaseNoteDsc and ReleaseNote to the base class. The shared GetCreateSQLite builds either
' tblReleaseNote or tblReleaseNoteMaster.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class ReleaseNoteModel
    Inherits RecordCardBaseModel

#Region "Fields"
    <DataMember> Public Property ReleaseNote As Guid
    <DataMember> Public Property ReleaseNoteDsc As String

    <DataMember> Public Property ReleaseNoteDate As Date
#End Region

#Region "Inherited Properties"
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            RecordTypeDsc = ReleaseNoteDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            RecordTypeTable = "tblReleaseNote"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            RecordUniqueID = ReleaseNote
        End Get
    End Property
#End Region


    Public Sub New()
        ReleaseNote = Guid.NewGuid
        ReleaseNoteDsc = ""
        ' Uses the local clock at construction, so a note whose date is never set carries its
        ' creation time.
        ReleaseNoteDate = Date.Now
        Archive = False

    End Sub

    ''' <summary>
    ''' Returns the create, delete and insert statements in that order. The delete must come before
    ''' the insert, or it would remove the registration row just added.
    ''' </summary>
    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblReleaseNote"
        If UseMasterDatabase Then TableName = TableName & "Master"


        GetCreateSQLite = New List(Of String)
        Dim ReturnString As New StringBuilder

        ReturnString.AppendLine("CREATE TABLE " & TableName & "(")
        ReturnString.AppendLine("  [ReleaseNote] [text]  Not NULL Primary Key, ")
        ReturnString.AppendLine("  [ReleaseNoteDsc] [nvarchar]  Not NULL, ")
        ' ReleaseNoteDate is NOT NULL, unlike the two trailing datetime columns.
        ReturnString.AppendLine("  [ReleaseNoteDate] [datetime]  Not NULL, ")
        ReturnString.AppendLine("  [Archive] [bit]  Not NULL, ")
        ReturnString.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        ReturnString.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ReturnString.AppendLine("  [LastSyncDateTime] [datetime] NULL)")


        GetCreateSQLite.Add(ReturnString.ToString)
        GetCreateSQLite.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        GetCreateSQLite.Add("Insert into tblSyncTables values ('" & TableName & "',1)")


    End Function
End Class

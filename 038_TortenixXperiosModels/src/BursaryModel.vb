' Describes a bursary record as a generated Guid key plus a description, handed to
' RecordCardBaseModel through the overridden RecordTypeDsc, RecordTypeTable and RecordUniqueID
' properties. GetCreateSQLite is shared and needs no instance. It returns the SQLite statements
' that build the matching table and then register it in tblSyncTables, and they are meant to be
' run in list order.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Reflection.Metadata
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class BursaryModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property Bursary As Guid

    <DataMember>
    Public Property BursaryDsc As String

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return BursaryDsc
        End Get
    End Property


    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblBursary"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Bursary
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        ' Each instance gets a fresh Guid, so a new record already has its primary key before it
        ' is ever saved.
        Bursary = Guid.NewGuid()
        BursaryDsc = ""
        Archive = False
    End Sub

    ''' <summary>
    ''' Passing True appends Master, so the result is tblBursaryMaster instead of tblBursary; that
    ''' one name is used for both the table and its sync registration.
    ''' </summary>
    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim ThisTable As String = "tblBursary"
        If UseMasterDatabase Then
            ThisTable = ThisTable & "Master"
        End If
        Dim ret As New List(Of String)

        Dim SQL As New StringBuilder
        SQL.AppendLine("CREATE TABLE " & ThisTable & "(")
        SQL.AppendLine("  [Bursary] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [BursaryDsc] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ret.Add(SQL.ToString)

        ret.Add("delete from tblSyncTables where TableName='" + ThisTable + "'")
        ret.Add("Insert into tblSyncTables values ('" + ThisTable + "',1)")

        Return ret
    End Function

End Class

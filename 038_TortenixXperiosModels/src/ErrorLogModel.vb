' Stores an error-log entry as a record card and builds its SQLite table. Each new instance gets a
' fresh Guid key and a local timestamp taken at construction. The overrides map the record to
' tblErrorLog, use ErrorLogDsc as its description and use ErrorLog as its unique ID.
' GetCreateSQLite returns the table definition, then registers the table in tblSyncTables with the
' value 1.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class ErrorLogModel
    Inherits RecordCardBaseModel
    ''' <summary>
    ''' A new key is made for every instance, so code that loads an existing row must overwrite it.
    ''' </summary>
    <DataMember> Public Property ErrorLog As Guid = Guid.NewGuid
    <DataMember> Public Property ErrorLogDsc As String = ""
    <DataMember> Public Property Message As String = ""
    <DataMember> Public Property StaceTrace As String = ""
    <DataMember> Public Property MethodName As String = ""
    <DataMember> Public Property AdditionalInformation As String = ""
    ''' <summary>
    ''' DateTime.Now gives local time at the moment the object is built, not when it is saved.
    ''' </summary>
    <DataMember> Public Property DateTimeStamp As DateTime = DateTime.Now
    <DataMember> Public Property ZendevioID As Guid? = Nothing

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.ErrorLogDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblErrorLog"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.ErrorLog
        End Get
    End Property


    Sub New()
        MyBase.New()
        ' The Archive column is Not NULL, so the constructor gives it an explicit value.
        Archive = False
    End Sub
    ''' <summary>
    ''' Creates no indexes, only the table and its sync registration. The delete runs before the
    ''' insert, so each table name is registered once.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim SQLs As New List(Of String)

        Dim TableName = "tblErrorLog"
        If (UseMasterDatabase = True) Then TableName = TableName & "Master"

        Dim SB As StringBuilder

        SB = New StringBuilder

        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [ErrorLog] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [ErrorLogDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Message] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [StaceTrace] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [MethodName] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [AdditionalInformation] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [DateTimeStamp] [datetime]  Not NULL, ")
        ' ZendevioID is the only nullable data column, matching its Guid? property.
        SB.AppendLine("  [ZendevioID] [text]  NULL, ")
        SB.AppendLine("  [Archive] [bit]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQLs.Add(SB.ToString)
        SQLs.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        SQLs.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return SQLs
    End Function
End Class

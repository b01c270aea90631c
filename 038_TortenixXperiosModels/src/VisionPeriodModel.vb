' Defines a serializable period record with a description, a FromDate to ToDate range and focus
' text. A shared method returns the SQLite statements that create its table and register it in
' tblSyncTables. The constructor assigns a new Guid key and defaults both dates to the current
' local time.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class VisionPeriodModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property VisionPeriod As Guid
    <DataMember>
    Public Property VisionPeriodDsc As String

    <DataMember>
    Public Property FromDate As Date
    <DataMember>
    Public Property ToDate As Date
    <DataMember>
    Public Property Focus As String

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return VisionPeriodDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblVisionPeriod"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return VisionPeriod
        End Get
    End Property


    Public Sub New()
        VisionPeriod = Guid.NewGuid()
        VisionPeriodDsc = ""
        ' Date.Now is read twice, so the two dates may differ by a few ticks; nothing in this
        ' class checks the order of the range when the dates are later assigned.
        FromDate = Date.Now
        ToDate = Date.Now
        Focus = ""

        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblVisionPeriod"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim _result As New List(Of String)
        Dim _sql As New StringBuilder

        _sql.AppendLine("CREATE TABLE " + TableName + "(")
        _sql.AppendLine("  [VisionPeriod] [text]  Not NULL Primary Key, ")
        _sql.AppendLine("  [VisionPeriodDsc] [nvarchar]  Not NULL, ")

        ' Both dates are NOT NULL [datetime] columns, which take NUMERIC affinity in SQLite; this
        ' table gets no secondary index.
        _sql.AppendLine("  [FromDate] [datetime]  Not NULL, ")
        _sql.AppendLine("  [ToDate] [datetime]  Not NULL, ")
        _sql.AppendLine("  [Focus] [nvarchar]  Not NULL, ")

        _sql.AppendLine("  [Archive] [bit]  Not NULL, ")

        _sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        _result.Add(_sql.ToString)

        ' Deleting before inserting leaves one tblSyncTables row for this table name, with or
        ' without the Master suffix.
        _result.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        _result.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return _result
    End Function

End Class

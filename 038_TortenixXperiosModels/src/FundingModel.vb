' Defines a funding record with only a generated key and a description. It exposes them through
' the record-card overrides for description, table name and unique ID. GetCreateSQLite returns one
' CREATE TABLE script plus a delete-and-insert pair that registers the table in tblSyncTables with
' the value 1.
Imports System.Text
Imports System.Runtime.Serialization

Public Class FundingModel : Inherits Core.RecordCardBaseModel

    ''' <summary>
    ''' A new Guid per instance becomes the text primary key and is what RecordUniqueID returns.
    ''' </summary>
    <DataMember>
    Public Property Funding As Guid = Guid.NewGuid

    <DataMember>
    Public Property FundingDsc As String = ""

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return FundingDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblFunding"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Funding
        End Get
    End Property

    Public Sub New()
        MyBase.New
        ' Set after the base constructor runs, so every new funding record starts unarchived.
        Archive = False
    End Sub

    Public Overloads Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim Scripts As New List(Of String)
        Dim SB As StringBuilder
        Dim TableName As String = "tblFunding"
        ' With True the name becomes tblFundingMaster. The RecordTypeTable override still reports
        ' tblFunding either way.
        If UseMasterDatabase Then TableName &= "Master"

        SB = New StringBuilder
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [Funding] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [FundingDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Archive] [bit]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Scripts.Add(SB.ToString)


        ' The delete makes the following insert leave a single row for this table name even when
        ' rerun.
        Scripts.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Scripts.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return Scripts
    End Function

End Class

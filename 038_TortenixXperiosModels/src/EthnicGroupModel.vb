' Stores an ethnic group as a record card, with a display position, central codes and a
' self-identify flag, and builds its SQLite table. The overrides expose tblEthnicGroup as the
' table, EthnicGroupDsc as the description and EthnicGroup as the unique ID. GetCreateSQLite
' creates the table with no indexes and registers it in tblSyncTables with the value 1.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class EthnicGroupModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property EthnicGroup As Guid = Guid.NewGuid
    <DataMember> Public Property EthnicGroupDsc As String = ""
    <DataMember> Public Property Position As Integer = 0
    <DataMember> Public Property CentralCodes As String = ""
    <DataMember> Public Property SelfIdentify As Boolean = False

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.EthnicGroupDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblEthnicGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.EthnicGroup
        End Get
    End Property


    Sub New()
        MyBase.New()
        ' The Archive column is Not NULL, so it is set explicitly here.
        Archive = False
    End Sub
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim SQLs As New List(Of String)

        Dim TableName = "tblEthnicGroup"
        If (UseMasterDatabase = True) Then TableName = TableName & "Master"

        Dim SB As StringBuilder

        SB = New StringBuilder

        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [EthnicGroup] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [EthnicGroupDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Archive] [bit]  Not NULL, ")
        ' SQLite gives smallint integer affinity, so the full Integer range of Position can be
        ' stored.
        SB.AppendLine("  [Position] [smallint]  Not NULL, ")
        SB.AppendLine("  [CentralCodes] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [SelfIdentify] [bit]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQLs.Add(SB.ToString)
        SQLs.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        SQLs.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return SQLs
    End Function
End Class

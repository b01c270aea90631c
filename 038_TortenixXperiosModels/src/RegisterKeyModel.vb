' Describes one register key as a serializable record card and produces the SQLite statements that
' create and register its table. RegisterKey is both the Guid primary key and the base class's
' RecordUniqueID, and RegisterKeyDsc is the record description. The constructor gives each of its
' own columns a non-null default, so a fresh instance fits the NOT NULL columns. GetCreateSQLite
' is shared and names the table tblRegisterKey or tblRegisterKeyMaster.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class RegisterKeyModel
    Inherits RecordCardBaseModel

#Region "Fields"
    <DataMember> Public Property RegisterKey As Guid
    <DataMember> Public Property RegisterKeyDsc As String
    <DataMember> Public Property RegisterKeyChar As String
    <DataMember> Public Property Present As Boolean
    <DataMember> Public Property Chargeable As Boolean
    <DataMember> Public Property ColourHex As String
    <DataMember> Public Property ParentCanSelect As Boolean

    ''' <summary>
    ''' In the create script this column follows Archive rather than sitting with the other flags,
    ''' so column order differs from property order.
    ''' </summary>
    <DataMember> Public Property AbsentReasonProvided As Boolean
#End Region

#Region "Inherited Properties"
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            RecordTypeDsc = RegisterKeyDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            RecordTypeTable = "tblRegisterKey"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            RecordUniqueID = RegisterKey
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Each instance gets a fresh Guid. Flags default to False and text fields to empty strings,
    ''' and Archive is the flag inherited from the base class.
    ''' </summary>
    Public Sub New()
        RegisterKey = Guid.NewGuid
        RegisterKeyDsc = ""
        RegisterKeyChar = ""
        Present = False
        Chargeable = False
        ColourHex = ""
        ParentCanSelect = False
        Archive = False
        AbsentReasonProvided = False

    End Sub

    ''' <summary>
    ''' Uses the same three-step sequence as the other models: create the table, remove any existing
    ''' tblSyncTables row for the name, then insert one row with value 1. With UseMasterDatabase
    ''' False the name stays tblRegisterKey.
    ''' </summary>
    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblRegisterKey"
        If UseMasterDatabase Then TableName = TableName & "Master"


        GetCreateSQLite = New List(Of String)
        Dim ReturnString As New StringBuilder

        ReturnString.AppendLine("CREATE TABLE " & TableName & "(")
        ReturnString.AppendLine("  [RegisterKey] [text]  Not NULL Primary Key, ")
        ReturnString.AppendLine("  [RegisterKeyDsc] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [RegisterKeyChar] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [Present] [bit]  Not NULL, ")
        ReturnString.AppendLine("  [Chargeable] [bit]  Not NULL, ")
        ReturnString.AppendLine("  [ColourHex] [nvarchar]  Not NULL, ")
        ReturnString.AppendLine("  [ParentCanSelect] [bit]  Not NULL, ")
        ReturnString.AppendLine("  [Archive] [bit]  Not NULL, ")
        ReturnString.AppendLine("  [AbsentReasonProvided] [bit]  Not NULL, ")
        ReturnString.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        ReturnString.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ReturnString.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ' The CREATE statement is added first so the table exists before it is registered.
        GetCreateSQLite.Add(ReturnString.ToString)
        GetCreateSQLite.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        GetCreateSQLite.Add("Insert into tblSyncTables values ('" & TableName & "',1)")


    End Function
End Class

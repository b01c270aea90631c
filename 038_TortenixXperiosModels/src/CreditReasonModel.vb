' Models a credit reason, a GUID key with a description, stored in tblCreditReason. The
' constructor gives each instance a fresh key and an empty description. GetCreateSQLite returns
' the table statement followed by its tblSyncTables registration.
Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Text.Json
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class CreditReasonModel
  Inherits Tortenix.Xperios.Core.RecordCardBaseModel

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return CreditReasonDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblCreditReason"
    End Get
  End Property

  ''' <summary>
  ''' The key property is named CreditReason and is also the table's primary key column.
  ''' </summary>
  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return CreditReason
    End Get
  End Property


#Region " Class Members "
#Region " Member Variables "
  <DataMember>
  Public Property CreditReason As Guid
  <DataMember>
  Public Property CreditReasonDsc As String
#End Region
#End Region
  Public Sub New()
    ' A new GUID per instance; the description starts empty to suit its NOT NULL column.
    CreditReason = Guid.NewGuid
    CreditReasonDsc = ""

    Archive = False

  End Sub

#Region " Create SQLite support and sync table support "
  ''' <summary>
  ''' Same pattern as the contact table but with no indexes; True gives tblCreditReasonMaster.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblCreditReason"
    If UseMasterDatabase = True Then TableName &= "Master"
    Dim RetVal As New List(Of String)
    Dim SB As New StringBuilder
    SB.AppendLine("CREATE TABLE " & TableName & "(")
    SB.AppendLine("  [CreditReason] [text]  Not NULL Primary Key, ")
    SB.AppendLine("  [CreditReasonDsc] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Archive] [bit]  Not NULL, ")
    SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    RetVal.Add(SB.ToString)

    ' Delete then insert keeps one registration row per table name; the insert writes 1 as its
    ' second value.
    RetVal.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    RetVal.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return RetVal
  End Function

#End Region


End Class

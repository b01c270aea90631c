' Holds a ward record with its key, description and optional local authority link. The overrides
' give the record card base its display text, table name and key, and the constructor clears
' Archive. GetCreateSQLite returns the statements that create the ward table, index LocalAuthority
' and register the table in tblSyncTables.
Option Explicit On
Option Strict On
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text

Public Class WardModel
  Inherits RecordCardBaseModel


#Region "Data Members"
  <DataMember()>
  Public Property Ward As Guid = Guid.NewGuid
  <DataMember()>
  Public Property WardDsc As String = ""
  <DataMember()>
  Public Property LocalAuthority As Guid? = Nothing
#End Region

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return WardDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblWard"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return Ward
    End Get
  End Property

  Public Sub New()
    MyBase.New
    Me.Archive = False
  End Sub

  ''' <summary>
  ''' Statements run in list order. With UseMasterDatabase True the names become tblWardMaster and
  ''' tblWardMaster_LocalAuthority. The delete-then-insert on tblSyncTables keeps a single
  ''' registration row.
  ''' </summary>
  Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim lReturn As New List(Of String)
    Dim strTableName = "tblWard"
    Dim sql As New StringBuilder
    If (UseMasterDatabase = True) Then
      strTableName = strTableName & "Master"
    End If
    sql.AppendLine("CREATE TABLE " & strTableName & "(")
    sql.AppendLine("  [Ward] [text]  Not NULL Primary Key, ")
    sql.AppendLine("  [WardDsc] [nvarchar]  Not NULL, ")
    sql.AppendLine("  [LocalAuthority] [text]  NULL, ")
    sql.AppendLine("  [Archive] [bit]  Not NULL, ")
    sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    lReturn.Add(sql.ToString)
    sql = New StringBuilder
    sql.AppendLine("CREATE INDEX " & strTableName & "_LocalAuthority On " & strTableName & " (LocalAuthority)")
    lReturn.Add(sql.ToString)

    lReturn.Add("delete from tblSyncTables where TableName='" & strTableName & "'")
    lReturn.Add("Insert into tblSyncTables values ('" & strTableName & "',1)")
    Return lReturn
  End Function

End Class

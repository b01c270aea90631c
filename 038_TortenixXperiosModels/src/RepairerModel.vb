Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Contains an Instrument Repairer
''' </summary>
Public Class RepairerModel
  Inherits ContactBaseModel

  ''' <summary>
  ''' RepairerID
  ''' </summary>
  <DataMember>
  Public Property RepairerID As Guid = Me.ContactModel.ContactID

  ''' <summary>
  ''' Record Type Dsc to track Database Changes in DB Header
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return "Repairer"
    End Get
  End Property

  ''' <summary>
  ''' Record Type Table to track Database Changes in DB Header
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      ' This must equal the base name used in GetCreateSQLite.
      Return "tblRepairer"
    End Get
  End Property

  ''' <summary>
  ''' Record Unique Id used to track Database Changes in DB Header and show a unique entry on a listbox
  ''' </summary>
  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      ' RepairerID takes its initial value from ContactModel.ContactID, so a new repairer starts
      ' with its contact's key.
      Return RepairerID
    End Get
  End Property

  ''' <summary>
  ''' Register a new repairer
  ''' </summary>
  Public Sub New()
    ' New repairers start unarchived.
    Archive = False
  End Sub

  ''' <summary>
  ''' Get SQLite Create Query
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    ' The table holds only the key plus the archive and sync columns. Contact fields inherited
    ' from ContactBaseModel get no columns here.
    Dim TableName As String = "tblRepairer"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim subSQLList As List(Of String) = New List(Of String)
    Dim subsbSQL As StringBuilder = New StringBuilder
    subsbSQL.AppendLine("CREATE TABLE " & TableName & "(")
    subsbSQL.AppendLine("  [RepairerID] [text]  Not NULL Primary Key, ")
    subsbSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
    subsbSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    subsbSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    subsbSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    subSQLList.Add(subsbSQL.ToString)

    subsbSQL = New StringBuilder
    subsbSQL.AppendLine("CREATE INDEX " & TableName & "_RepairerID On " & TableName & " (RepairerID)")
    subSQLList.Add(subsbSQL.ToString)

    subSQLList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    ' The second value here is 2, where every other table in these models registers 1.
    subSQLList.Add("Insert into tblSyncTables values ('" & TableName & "',2)")

    Return subSQLList
  End Function


End Class

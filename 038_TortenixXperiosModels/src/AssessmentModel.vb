' Assessment records are keyed by a Guid and each carries a code, a position and two small integer
' values. The class also supplies the SQLite statements that build the matching table. The
' overridden properties give the base class the code as the record's description, a fixed table
' name and the Guid as its unique ID. GetCreateSQLite returns an ordered script: create the table,
' then replace its row in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class AssessmentModel : Inherits RecordCardBaseModel

  ''' <summary>
  ''' Field: Assessment
  ''' </summary>
  ''' <value>uniqueidentifier</value>
  <DataMember()> Public Property Assessment As Guid = Guid.NewGuid
  ''' <summary>
  ''' Field: AssessmentCode
  ''' </summary>
  ''' <value>nvarchar(100)</value>
  <DataMember()> Public Property AssessmentCode As String = ""
  ''' <summary>
  ''' Field: Position
  ''' </summary>
  ''' <value>int</value>
  <DataMember()> Public Property Position As Integer = 0
  ''' <summary>
  ''' Field: AssessmentValue
  ''' </summary>
  ''' <value>smallint</value>
  <DataMember()> Public Property AssessmentValue As Integer = 0
  ''' <summary>
  ''' Field: NQEQUIV
  ''' </summary>
  ''' <value>smallint</value>
  <DataMember()> Public Property NQEQUIV As Integer = 0

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      RecordTypeDsc = AssessmentCode
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      RecordTypeTable = "tblAssessment"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      RecordUniqueID = Assessment
    End Get
  End Property

  ''' <summary>
  ''' Clears the inherited Archive flag, so a newly created assessment starts unarchived and writes
  ''' False into the Not NULL Archive column.
  ''' </summary>
  Public Sub New()
    Archive = False
  End Sub

  ''' <summary>
  ''' The caller must run the returned statements in list order. With UseMasterDatabase True the
  ''' name becomes "tblAssessmentMaster"; otherwise it stays "tblAssessment". The CREATE has no IF
  ''' NOT EXISTS, so the table must not exist yet.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblAssessment"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Dim Ret As New List(Of String)
    Dim SQL As New StringBuilder
    SQL.AppendLine("CREATE TABLE " & TableName & "(")
    ' The Guid key is stored as text, and the nvarchar, int and smallint names are SQLite type
    ' names. SQLite gives them text or integer affinity rather than fixed sizes.
    SQL.AppendLine("  [Assessment] [text]  Not NULL Primary Key, ")
    SQL.AppendLine("  [AssessmentCode] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [Position] [int]  Not NULL, ")
    SQL.AppendLine("  [AssessmentValue] [smallint]  Not NULL, ")
    SQL.AppendLine("  [NQEQUIV] [smallint]  Not NULL, ")
    SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
    SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    Ret.Add(SQL.ToString)

    ' Deleting before inserting leaves exactly one tblSyncTables row for this table name, even if
    ' the script is run again.
    Ret.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    Ret.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return Ret
  End Function

End Class

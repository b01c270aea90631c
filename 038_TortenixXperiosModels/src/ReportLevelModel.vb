' Describes one report level record (a description, position, numeric value and colour) and
' supplies the SQLite script that creates its table. The three overridden properties give the
' record-card base type its display text, fixed table name and Guid key. GetCreateSQLite is
' shared, so it needs no instance. Its statements must run in order: create the table, then
' replace this table's row in tblSyncTables.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text
Public Class ReportLevelModel
  Inherits RecordCardBaseModel

#Region "Model Members"
  <DataMember>
  Public Property ReportLevel As Guid

  <DataMember>
  Public Property LevelDsc As String

  <DataMember>
  Public Property Position As Integer

  <DataMember>
  Public Property NumericValue As Integer

  <DataMember>
  Public Property ColourHex As String

#End Region

#Region "Get Create Scripts"

  ''' <summary>
  ''' Display text comes straight from LevelDsc, so it is empty until that is set.
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return Me.LevelDsc
    End Get
  End Property

  ''' <summary>
  ''' Always the plain name; unlike GetCreateSQLite, it never adds the Master suffix.
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblReportLevel"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return Me.ReportLevel
    End Get
  End Property

  Public Sub New()
    ' A new Guid per instance keeps new objects from sharing a primary key, and the strings start
    ' empty rather than Nothing, matching their NOT NULL columns.
    Me.ReportLevel = Guid.NewGuid
    Me.LevelDsc = ""
    Me.Position = 0
    Me.NumericValue = 0
    Me.ColourHex = ""
    Me.Archive = False
  End Sub

#Region "*** Create SQLite Database Script ***"
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim _CreateList As New List(Of String)
    Dim _Table As String = "tblReportLevel"
    If UseMasterDatabase = True Then _Table &= "Master"
    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & _Table & "(")
    sb.AppendLine("  [ReportLevel] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [LevelDsc] [nvarchar]  Not NULL, ")
    ' Position is an Integer property but a smallint column; SQLite gives both integer affinity
    ' and enforces no size limit on the stored value.
    sb.AppendLine("  [Position] [smallint]  Not NULL, ")
    sb.AppendLine("  [NumericValue] [int]  Not NULL, ")
    sb.AppendLine("  [ColourHex] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [Archive] [bit]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    _CreateList.Add(sb.ToString)
    _CreateList.Add("delete from tblSyncTables where TableName='" & _Table & "'")
    _CreateList.Add("Insert into tblSyncTables values ('" & _Table & "',1)")
    Return _CreateList
  End Function
#End Region

#End Region

End Class

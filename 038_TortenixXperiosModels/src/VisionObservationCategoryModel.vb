' Represents a category of a vision observation as a record card and produces the SQLite script
' for its table. The overrides give the base model the category's description, a fixed table name
' and the category's Guid key. GetCreateSQLite returns the table, one index on
' VisionObservationSection and the sync registration, in the order they must run.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class VisionObservationCategoryModel
  Inherits RecordCardBaseModel

#Region "Constructors"

  Public Sub New()
    _VisionObservationCategory = Guid.NewGuid
    _VisionObservationCategoryDsc = ""
    ' The category number and the question count are Bytes, so each ranges from 0 to 255, which
    ' matches the tinyint columns.
    _VisionObservationCategoryNo = 0
    _CategoryExplanation = ""
    _NoOfQuestions = 0
    ' Stays Guid.Empty until the caller assigns the section; the column does not accept null, so a
    ' section must be set.
    _VisionObservationSection = Guid.Empty
    ' Archive is set through its property rather than a backing field, and False matches its NOT
    ' NULL bit column.
    Archive = False
  End Sub

#End Region

#Region "Properties"

  <DataMember()>
  Public Property VisionObservationCategory As Guid

  <DataMember()>
  Public Property VisionObservationCategoryDsc As String

  <DataMember()>
  Public Property VisionObservationCategoryNo As Byte

  <DataMember()>
  Public Property CategoryExplanation As String

  <DataMember()>
  Public Property NoOfQuestions As Byte

  <DataMember()>
  Public Property VisionObservationSection As Guid

#End Region

#Region "Overrides"

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      ' Returns the category description as the record's display text, so it is empty until
      ' VisionObservationCategoryDsc is set.
      Return VisionObservationCategoryDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      ' Always returns the base name, without the Master suffix that GetCreateSQLite can add.
      Return "tblVisionObservationCategory"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      ' Returns the same Guid that the script uses as the primary key.
      Return VisionObservationCategory
    End Get
  End Property

#End Region

#Region "Public Methods"

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String

    TableName = "tblVisionObservationCategory"
    ' With True, the table becomes tblVisionObservationCategoryMaster and its index name takes the
    ' same suffix.
    If UseMasterDatabase = True Then TableName &= "Master"

    Dim List As New List(Of String)

    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    sb.AppendLine("  [VisionObservationCategory] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [VisionObservationCategoryDsc] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [VisionObservationCategoryNo] [tinyint]  Not NULL, ")
    sb.AppendLine("  [CategoryExplanation] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [NoOfQuestions] [tinyint]  Not NULL, ")
    sb.AppendLine("  [VisionObservationSection] [text]  Not NULL, ")
    sb.AppendLine("  [Archive] [bit]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionObservationSection On " & TableName & " (VisionObservationSection)")
    List.Add(sb.ToString)

    ' The delete runs before the insert, so running the script again keeps one registration row
    ' per table name.
    List.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    List.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return List

  End Function

#End Region

End Class

' Defines a resource category with a description and a one-letter type code, and builds the SQLite
' table that stores it. The overridden members pass the description, table name and key to
' RecordCardBaseModel. Nested string constants list the allowed type codes, and the constructor
' uses one of them as the default.
Imports System.Text
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ResourceCategoryModel
  Inherits RecordCardBaseModel

#Region "Properties"

  <DataMember()>
  Public Property ResourceCategory As Guid

  <DataMember()>
  Public Property ResourceCategoryDsc As String

  <DataMember()>
  Public Property ResourceCategoryType As String

#End Region

#Region "Methods"

  ''' <summary>
  ''' These overrides read the current properties each time, so they follow any change to the
  ''' description or the key.
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return ResourceCategoryDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblResourceCategory"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return ResourceCategory
    End Get
  End Property

  Public Sub New()

    MyBase.New()

    ResourceCategory = System.Guid.NewGuid
    ResourceCategoryDsc = ""
    ' ResourceCategoryType is a String, so it holds the code letter (C here), not an enum value.
    ResourceCategoryType = ResourceCategoryTypeEnum.Costume
    Archive = False

  End Sub

  ''' <summary>
  ''' No indexes are made. With UseMasterDatabase True the table becomes tblResourceCategoryMaster,
  ''' and that same name is registered in tblSyncTables.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String = "tblResourceCategory"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If

    Dim cbSQL As New List(Of String)

    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    sb.AppendLine("  [ResourceCategory] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [ResourceCategoryDsc] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [ResourceCategoryType] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [Archive] [bit]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    cbSQL.Add(sb.ToString)

    ' Deleting before inserting means a rerun leaves one row for this table name.
    cbSQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    cbSQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return cbSQL

  End Function

#End Region

  ''' <summary>
  ''' These are plain string constants rather than an Enum, so their values compare directly with
  ''' the nvarchar ResourceCategoryType column.
  ''' </summary>
  Public Class ResourceCategoryTypeEnum
    ''' <summary> Costumes Resource Category Type </summary>
    Public Const Costume As String = "C"
    ''' <summary> Equipment Resource Category Type </summary>
    Public Const Equipment As String = "E"
    ''' <summary> Instrument Resource Category Type </summary>
    Public Const Instrument As String = "I"
    ''' <summary> License Resource Category Type </summary>
    Public Const License As String = "L"
    ''' <summary> SheetMusic Resource Category Type </summary>
    Public Const SheetMusic As String = "M"
    ''' <summary> Service Resource Category Type </summary>
    Public Const Service As String = "S"
  End Class

End Class

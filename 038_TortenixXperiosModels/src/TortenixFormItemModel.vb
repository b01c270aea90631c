Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text
Imports System.ComponentModel

''' <summary>
''' One field of a TortenixFormModel, linked to its form by TortenixForm and stored in its own
''' table.
''' </summary>
Public Class TortenixFormItemModel
  Inherits ListBaseModel


#Region "Properties"

  <DataMember()>
  Public Property TortenixFormItem As Guid = Guid.NewGuid

  ''' <summary>
  ''' Guid.Empty until a form is assigned; AddTortenixFormItem on the form copies the form's key
  ''' here.
  ''' </summary>
  <DataMember()>
  Public Property TortenixForm As Guid = Guid.Empty

  ''' <summary>
  ''' Holds a TortenixFormItemTypeEnum value as a Byte, default 1 (Label). The numbers are
  ''' persisted, so renumbering the enum changes the meaning of stored rows.
  ''' </summary>
  <DataMember()>
  Public Property TortenixFormItemType As Byte = 1

  <DataMember()>
  Public Property SequenceNo As Byte = 0

  <DataMember()>
  Public Property Label As String = ""

  <DataMember()>
  Public Property SubLabel As String = ""

  <DataMember()>
  Public Property MinValue As Integer = 0

  <DataMember()>
  Public Property MaxValue As Integer = 0

  <DataMember()>
  Public Property ValidRegex As String = ""
  <DataMember()>
  Public Property ValidFormula As String = ""
  ' Load state of the long text fields that the V5 record cards read on demand: _Read once
  ' loaded, _Reading while a load runs, _Modified once edited. Client-side only.
  Public Property ValidFormula_Modified As Boolean = False
  Public Property ValidFormula_Read As Boolean = False
  Public Property ValidFormula_Reading As Boolean = False

  <DataMember()>
  Public Property MaxChar As Integer = 0

  <DataMember()>
  Public Property MinChar As Integer = 0

  <DataMember()>
  Public Property ColumnName As String = ""

#End Region

#Region "Constructors"

#End Region

  ''' <summary>
  ''' Returns, in run order, the table DDL, its index and the sync registration. With
  ''' UseMasterDatabase the name gains "Master", e.g. tblTortenixFormItemMaster.
  ''' </summary>
  Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblTortenixFormItem"

    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If

    Dim SB As StringBuilder
    Dim SQL As New List(Of String)

    SB = New StringBuilder

    SB.AppendLine("CREATE TABLE " & TableName & "(")
    SB.AppendLine("  [TortenixFormItem] [text]  Not NULL Primary Key, ")
    SB.AppendLine("  [TortenixForm] [text]  Not NULL, ")
    SB.AppendLine("  [TortenixFormItemType] [tinyint]  Not NULL, ")
    SB.AppendLine("  [SequenceNo] [tinyint]  Not NULL, ")
    SB.AppendLine("  [Label] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [SubLabel] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [MinValue] [int]  Not NULL, ")
    SB.AppendLine("  [MaxValue] [int]  Not NULL, ")
    SB.AppendLine("  [ValidRegex] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [ValidFormula] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [MaxChar] [smallint]  Not NULL, ")
    SB.AppendLine("  [MinChar] [smallint]  Not NULL, ")
    SB.AppendLine("  [ColumnName] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

    SQL.Add(SB.ToString)

    SB = New StringBuilder
    ' Lets all items of one form be fetched by form key.
    SB.AppendLine("CREATE INDEX " & TableName & "_TortenixForm On " & TableName & " (TortenixForm)")

    SQL.Add(SB.ToString)

    ' Removing any existing row first keeps a rerun from registering the table twice.
    SQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    SQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return SQL

  End Function

  ''' <summary>
  ''' Values 1 to 9 fit the Byte property and the tinyint column.
  ''' </summary>
  Public Enum TortenixFormItemTypeEnum
    <Description("Label")>
    Label = 1
    <Description("Numeric")>
    Numeric = 2
    <Description("Text Box Single Line")>
    TextBoxSingleLine = 3
    <Description("Text Box Multi Line")>
    TextBoxMultiLine = 4
    <Description("Date Value")>
    DateValue = 5
    <Description("Email")>
    Email = 6
    <Description("CheckBox")>
    CheckBox = 7
    <Description("CheckBox and Text")>
    CheckBoxAndText = 8
    <Description("Dropdown")>
    Dropdown = 9
  End Enum


End Class

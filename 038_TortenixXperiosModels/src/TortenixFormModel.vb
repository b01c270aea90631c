' Describes a configurable form as a record card and builds the SQLite statements for its table.
' The RecordCardBaseModel overrides report TortenixFormDsc as the description, tblTortenixForm as
' the table and the TortenixForm Guid as the unique ID, even when GetCreateSQLite builds the
' Master variant. Items should be made through AddTortenixFormItem so each one carries the form's
' key. GetCreateSQLite returns the CREATE TABLE and then the tblSyncTables delete and insert,
' registering the table with the value 2, where the item table uses 1.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text
Imports System.ComponentModel

''' <summary>
''' A configurable application form. Its fields are held in TortenixFormItemModels and stored in
''' their own table, not in tblTortenixForm.
''' </summary>
Public Class TortenixFormModel
  Inherits RecordCardBaseModel


#Region "Properties"

  <DataMember()>
  Public Property TortenixForm As Guid = Guid.NewGuid

  <DataMember()>
  Public Property TortenixFormDsc As String = ""

  ''' <summary>
  ''' Holds a TortenixFormTypeEnum value as an Integer; the default 1 is AuditionApplication.
  ''' </summary>
  <DataMember()>
  Public Property TortenixFormType As Integer = 1

  <DataMember()>
  Public Property AllowTeacherToView As Boolean = False


  ''' <summary>
  ''' Serialized with the form as a DataMember, but the CREATE TABLE below has no column for it.
  ''' </summary>
  <DataMember()>
  Public Property TortenixFormItemModels As List(Of TortenixFormItemModel) = New List(Of TortenixFormItemModel)



#End Region

#Region "Base Overrides"

  ''' <summary>
  ''' Returns TortenixFormDsc unchanged, so a new form reports an empty description until one is
  ''' set.
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      Return TortenixFormDsc
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblTortenixForm"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      Return TortenixForm
    End Get
  End Property

  Public Sub New()
    ' Archive is set on the base class; it fills the Not NULL Archive column in the table below.
    MyBase.Archive = False
  End Sub

#End Region

  Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblTortenixForm"

    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If

    Dim SB As StringBuilder
    Dim SQL As New List(Of String)

    SB = New StringBuilder

    SB.AppendLine("CREATE TABLE " & TableName & "(")
    SB.AppendLine("  [TortenixForm] [text]  Not NULL Primary Key, ")
    SB.AppendLine("  [TortenixFormDsc] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [TortenixFormType] [int]  Not NULL, ")
    SB.AppendLine("  [AllowTeacherToView] [bit]  Not NULL, ")
    SB.AppendLine("  [Archive] [bit]  Not NULL, ")
    SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

    SQL.Add(SB.ToString)

    SQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    ' The value 2 here differs from the 1 that TortenixFormItemModel registers for its own table.
    SQL.Add("Insert into tblSyncTables values ('" & TableName & "',2)")

    Return SQL

  End Function

  ''' <summary>
  ''' Creates an item keyed to this form's current TortenixForm and appends it. Items added before
  ''' TortenixForm changes keep the old key.
  ''' </summary>
  Public Function AddTortenixFormItem() As TortenixFormItemModel

    Dim PI As New TortenixFormItemModel

    ' The Guid is copied, not linked, so the item keeps this value even if the form's TortenixForm
    ' is changed later.
    PI.TortenixForm = Me.TortenixForm

    TortenixFormItemModels.Add(PI)

    Return PI

  End Function

  Public Enum TortenixFormTypeEnum
    <Description("Audition Application")>
    AuditionApplication = 1
    <Description("Event Application")>
    EventApplication = 2
    <Description("Exam Application")>
    ExamApplication = 3
    <Description("Group Application")>
    GroupApplication = 4
    <Description("Tuition Application")>
    TuitionApplication = 5
    <Description("Hire Application")>
    HireApplication = 6
    <Description("Record Card")>
    RecordCard = 7
    <Description("Note Of Interest")>
    NoteOfInterest = 8
    ' No type set (the 0 a missing form reads as), and the names some view models give the types.
    NotSpecified = 0
    ''' <summary>
    ''' Each alias shares a number with another member, e.g. ApplicationExam and ExamApplication are
    ''' both 3. Enum.ToString on such a value does not guarantee which of the two names it returns.
    ''' </summary>
    NotSet = NotSpecified
    ApplicationAudition = AuditionApplication
    ApplicationEvent = EventApplication
    ApplicationExam = ExamApplication
    ApplicationGroup = GroupApplication
    ApplicationTuition = TuitionApplication
    ApplicationHire = HireApplication

  End Enum


End Class

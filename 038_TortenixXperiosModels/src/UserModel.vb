' Holds a user's preferences and settings on top of its contact data, owns the user's list of
' UserRightModel children, and builds the SQLite statements for the user table. AddUserRight
' creates each child with the current UserID, which ties it to the tblUserRight rows that
' RecordTypeDependents names. GetCreateSQLite emits the table, then two indexes, then the
' tblSyncTables delete and insert, in that order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class UserModel
  Inherits ContactBaseModel

  ''' <summary>
  ''' Backing field for the ObjectState override; nothing else in the class reads or writes it.
  ''' </summary>
  Private m_ObjectState As DataEnums.ObjectStateEnum

  ''' <summary>
  ''' Initialised from the inherited ContactModel's ContactID when the object is built, after the
  ''' base constructor has run; because Guid is a value type, later changes to ContactID do not flow
  ''' into UserID.
  ''' </summary>
  <DataMember> Public Property UserID As Guid = Me.ContactModel.ContactID
  <DataMember> Public Property Theme As String = ""
  <DataMember> Public Property EmailSignature As String = ""

  <DataMember> Public Property LicenceAllocated As Boolean = False
  <DataMember> Public Property ScheduleViewMode As Integer = 0
  <DataMember> Public Property TimeslotInterval As Integer = 0
  <DataMember> Public Property WindowMode As Boolean = False
  <DataMember> Public Property ShowScheduleAsGrid As Boolean = False
  <DataMember> Public Property ShowWaitingPupilsAsGrid As Boolean = False

  <DataMember> Public Property LastReadIssues As Date? = Nothing
  <DataMember> Public Property LastReadSupportIssues As Date? = Nothing
  <DataMember> Public Property Notifications As Integer = 0

  <DataMember> Public Property AdditionalEmail1 As String = ""
  <DataMember> Public Property AdditionalEmail2 As String = ""
  <DataMember> Public Property AdditionalEmail3 As String = ""
  <DataMember> Public Property AdditionalEmail4 As String = ""
  ''' <summary>
  ''' Holds a DefaultSendEmailEnum value as a byte to match the tinyint column; the default 0 is
  ''' WorkEmail.
  ''' </summary>
  <DataMember> Public Property DefaultSendEmail As Byte = 0

  <DataMember> Public Property ReleaseNoteVersion As String = ""
  <DataMember> Public Property NewLastRead As Date? = Nothing

  <DataMember> Public Property AutoCollapse As Boolean = False

  <DataMember> Public Property Area As Guid? = Nothing
  <DataMember> Public Property ApplyAreaFilter As Boolean = False

  ''' <summary>
  ''' Filled through AddUserRight; the constructor creates the empty list so Add is never called on
  ''' Nothing.
  ''' </summary>
  <DataMember> Public Property UserRightModels As List(Of UserRightModel)

  Public Overrides ReadOnly Property RecordTypeDsc As String
    Get
      ' The description reported for this record is the Theme string.
      Return Me.Theme
    End Get
  End Property

  Public Overrides ReadOnly Property RecordTypeTable As String
    Get
      Return "tblUser"
    End Get
  End Property

  Public Overrides ReadOnly Property RecordUniqueID As Guid
    Get
      ' UserID is the unique ID, and AddUserRight copies it into each child right.
      Return UserID
    End Get
  End Property

  ''' <summary>
  ''' Clears Archive, which GetCreateSQLite stores as a NOT NULL column, and creates the rights list
  ''' before any AddUserRight call.
  ''' </summary>
  Public Sub New()
    Archive = False
    UserRightModels = New List(Of UserRightModel)
  End Sub

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim l_Table As String = "tblUser"

    ' True gives tblUserMaster, and every statement below, including both indexes and the sync
    ' rows, uses the chosen name.
    If UseMasterDatabase = True Then
      l_Table = l_Table & "Master"
    End If

    Dim l_List As New List(Of String)
    Dim sb As StringBuilder

    sb = New StringBuilder
    sb.AppendLine("CREATE TABLE " & l_Table & "(")
    sb.AppendLine("  [UserID] [text]  Not NULL Primary Key, ")

    sb.AppendLine("  [Theme] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [EmailSignature] [nvarchar]  Not NULL, ")

    sb.AppendLine("  [LicenceAllocated] [bit]  Not NULL, ")
    sb.AppendLine("  [ScheduleViewMode] [int]  Not NULL, ")
    sb.AppendLine("  [TimeslotInterval] [int]  Not NULL, ")
    sb.AppendLine("  [WindowMode] [bit]  Not NULL, ")
    sb.AppendLine("  [ShowScheduleAsGrid] [bit]  Not NULL, ")
    sb.AppendLine("  [ShowWaitingPupilsAsGrid] [bit]  Not NULL, ")

    sb.AppendLine("  [LastReadIssues] [datetime]  NULL, ")
    sb.AppendLine("  [LastReadSupportIssues] [datetime]  NULL, ")
    sb.AppendLine("  [Notifications] [int]  Not NULL, ")

    sb.AppendLine("  [AdditionalEmail1] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [AdditionalEmail2] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [AdditionalEmail3] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [AdditionalEmail4] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [DefaultSendEmail] [tinyint]  Not NULL, ")

    sb.AppendLine("  [ReleaseNoteVersion] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [NewLastRead] [datetime]  NULL, ")

    sb.AppendLine("  [AutoCollapse] [bit]  Not NULL, ")

    sb.AppendLine("  [Area] [text]  NULL, ")
    sb.AppendLine("  [ApplyAreaFilter] [bit]  Not NULL, ")

    ' Archive is not declared in this class; the column stores the inherited property that the
    ' constructor sets to False.
    sb.AppendLine("  [Archive] [bit]  Not NULL, ")


    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    l_List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & l_Table & "_Area On " & l_Table & " (Area)")
    l_List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & l_Table & "_UserID On " & l_Table & " (UserID)")
    l_List.Add(sb.ToString)

    l_List.Add("delete from tblSyncTables where TableName='" & l_Table & "'")
    ' Delete then insert leaves exactly one tblSyncTables row for this table even when run again;
    ' the second value differs between models, 5 here.
    l_List.Add("Insert into tblSyncTables values ('" & l_Table & "',5)")

    Return l_List

  End Function

  ''' <summary>
  ''' Copies the current UserID into a new right, appends it and returns it so the caller can set
  ''' UserGroup; a later change to UserID leaves rights already added unchanged.
  ''' </summary>
  Public Function AddUserRight() As UserRightModel
    Dim l_UserRight As New UserRightModel
    l_UserRight.UserID = Me.UserID
    Me.UserRightModels.Add(l_UserRight)
    Return l_UserRight
  End Function

  ''' <summary>
  ''' Names the dependent table, the same one UserRightModel.GetCreateSQLite creates.
  ''' </summary>
  Public Overrides ReadOnly Property RecordTypeDependents As String
    Get
      Return "tblUserRight"
    End Get
  End Property

  ''' <summary>
  ''' Members without explicit values take 0 to 4, so AdditionalEmail3 is 3; BusinessEmail and
  ''' PrivateEmail jump to 8 and 9, leaving 5 to 7 unassigned.
  ''' </summary>
  Enum DefaultSendEmailEnum
    <Description("Work Email")> WorkEmail
    <Description("Additional Email 1")> AdditionalEmail1
    <Description("Additional Email 2")> AdditionalEmail2
    <Description("Additional Email 3")> AdditionalEmail3
    <Description("Additional Email 4")> AdditionalEmail4
    <Description("Business Email")> BusinessEmail = 8
    <Description("PrivateEmail")> PrivateEmail = 9
  End Enum

  Public Overrides Property ObjectState As DataEnums.ObjectStateEnum
    Get
      Return m_ObjectState
    End Get
    Set(value As DataEnums.ObjectStateEnum)
      m_ObjectState = value
    End Set
  End Property

End Class

' Holds a vision assignment with its partner and moderator request details and the items that
' belong to it, and supplies the SQLite script for its table. The constructor fills the key and
' the link fields and opens an empty item list. AddVisionAssignmentItem is how an item gets this
' assignment's key as its parent link. GetCreateSQLite returns the table, nine indexes and the
' sync registration, in the order they must run.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class VisionAssignmentModel
  Inherits ListBaseModel

#Region "Constructors"

  Public Sub New()
    _VisionAssignment = Guid.NewGuid
    ' The period, workflow and teacher links are plain Guids, so they start as Guid.Empty, and
    ' their NOT NULL columns need real values before a save.
    _VisionPeriod = Guid.Empty
    _VisionWorkflow = Guid.Empty
    _TeacherID = Guid.Empty
    ' The partner link, its dates and its response start null to match their NULL columns. Only
    ' the note starts as an empty string, because its column is NOT NULL.
    _Partner = Nothing
    _PartnerRequested = Nothing
    _PartnerResponseDate = Nothing
    _PartnerResponse = Nothing
    _PartnerResponseNote = ""
    _Moderator = Nothing
    _ModeratorRequested = Nothing
    _ModeratorResponseDate = Nothing
    ' ModeratorResponse is a plain Byte, unlike PartnerResponse, so it starts at 0, and its column
    ' is NOT NULL.
    _ModeratorResponse = 0
    _ModeratorResponseNote = ""

    ' The list must exist before AddVisionAssignmentItem is called, because that method adds to it
    ' without checking for Nothing.
    _VisionAssignmentItemModels = New List(Of VisionAssignmentItemModel)

  End Sub

#End Region

#Region "Properties"

  <DataMember()>
  Public Property VisionAssignment As Guid

  <DataMember()>
  Public Property VisionPeriod As Guid

  <DataMember()>
  Public Property VisionWorkflow As Guid

  <DataMember()>
  Public Property TeacherID As Guid

  <DataMember()>
  Public Property Partner As Guid?

  <DataMember()>
  Public Property PartnerRequested As Date?

  <DataMember()>
  Public Property PartnerResponseDate As Date?

  <DataMember()>
  Public Property PartnerResponse As Byte?

  <DataMember()>
  Public Property PartnerResponseNote As String

  <DataMember()>
  Public Property Moderator As Guid?

  <DataMember()>
  Public Property ModeratorRequested As Date?

  <DataMember()>
  Public Property ModeratorResponseDate As Date?

  <DataMember()>
  Public Property ModeratorResponse As Byte

  <DataMember()>
  Public Property ModeratorResponseNote As String

  ''' <summary>
  ''' The table script below has no column for these items. Each one maps to a row of the item table
  ''' through that table's VisionAssignment column.
  ''' </summary>
  <DataMember()>
  Public Property VisionAssignmentItemModels As List(Of VisionAssignmentItemModel)

#End Region

#Region "Public Methods"

  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

    Dim TableName As String

    TableName = "tblVisionAssignment"
    ' With True, Master is appended to the table name and to every index name built from it.
    If UseMasterDatabase = True Then TableName &= "Master"

    Dim List As New List(Of String)

    Dim sb As New StringBuilder
    sb.AppendLine("CREATE TABLE " & TableName & "(")
    sb.AppendLine("  [VisionAssignment] [text]  Not NULL Primary Key, ")
    sb.AppendLine("  [VisionPeriod] [text]  Not NULL, ")
    sb.AppendLine("  [VisionWorkflow] [text]  Not NULL, ")
    sb.AppendLine("  [TeacherID] [text]  Not NULL, ")
    sb.AppendLine("  [Partner] [text]  NULL, ")
    sb.AppendLine("  [PartnerRequested] [datetime]  NULL, ")
    sb.AppendLine("  [PartnerResponseDate] [datetime]  NULL, ")
    sb.AppendLine("  [PartnerResponse] [tinyint]  NULL, ")
    sb.AppendLine("  [PartnerResponseNote] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [Moderator] [text]  NULL, ")
    sb.AppendLine("  [ModeratorRequested] [datetime]  NULL, ")
    sb.AppendLine("  [ModeratorResponseDate] [datetime]  NULL, ")
    sb.AppendLine("  [ModeratorResponse] [tinyint]  Not NULL, ")
    sb.AppendLine("  [ModeratorResponseNote] [nvarchar]  Not NULL, ")
    sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_Moderator On " & TableName & " (Moderator)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_Partner On " & TableName & " (Partner)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionPeriod On " & TableName & " (VisionPeriod)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionWorkflow On " & TableName & " (VisionWorkflow)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    ' The composite indexes all lead with VisionPeriod. SQLite can use them to filter on a period
    ' alone or on a period together with the second column.
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionPeriodVisionWorkflow On " & TableName & " (VisionPeriod,VisionWorkflow)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionPeriodTeacherID On " & TableName & " (VisionPeriod,TeacherID)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionPeriodPartner On " & TableName & " (VisionPeriod,Partner)")
    List.Add(sb.ToString)

    sb = New StringBuilder
    sb.AppendLine("CREATE INDEX " & TableName & "_VisionPeriodModerator On " & TableName & " (VisionPeriod,Moderator)")
    List.Add(sb.ToString)

    ' Registration comes after the table and its indexes. The delete runs first, so running the
    ' script again leaves one row for this table name.
    List.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    List.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

    Return List

  End Function

  ''' <summary>
  ''' Creates an item, copies this assignment's key into it and appends it to
  ''' VisionAssignmentItemModels, then returns it so the caller can fill the other fields. A Guid is
  ''' a value, so changing VisionAssignment later does not update items that were already added.
  ''' </summary>
  Public Function AddVisionAssignmentItem() As VisionAssignmentItemModel
    Dim ReturnValue As New VisionAssignmentItemModel
    ReturnValue.VisionAssignment = Me.VisionAssignment
    VisionAssignmentItemModels.Add(ReturnValue)
    Return ReturnValue
  End Function

#End Region

End Class

' Each audition applicant has its own Guid key, result XML and narrative, and owns two child
' lists: items and time slots. AddAuditionApplicantItem and AddAuditionApplicantTimeSlot stamp a
' new child with the applicant's current key and append it to the matching list.
' GetModifiedChildren then reports the applicant when it or any child has been added, modified or
' deleted. GetCreateSQLite builds a table with many columns that no property in this class
' declares, indexes its reference columns and registers the table in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Both child lists start empty rather than Nothing. The Add functions and GetModifiedChildren can
''' therefore use them on a freshly created applicant without a null check.
''' </summary>
Public Class AuditionApplicantModel : Inherits PupilActivityModel

  ''' <summary>
  ''' Field: AuditionApplicant
  ''' </summary>
  ''' <value>uniqueidentifier</value>

  <DataMember()> Public Property AuditionApplicant As Guid = Guid.NewGuid
  ''' <summary>
  ''' Field: AuditionResultXML
  ''' </summary>
  ''' <value>nvarchar(max)</value>
  <DataMember()> Public Property AuditionResultXML As String = ""
  ''' <summary>
  ''' Field: Narrative
  ''' </summary>
  ''' <value>nvarchar(max)</value>
  <DataMember()> Public Property Narrative As String = ""
  ''' <summary>
  ''' One to many relationship for AuditionApplicantItemModel
  ''' </summary>
  <DataMember()> Public Property AuditionApplicantItemModels As List(Of AuditionApplicantItemModel) = New List(Of AuditionApplicantItemModel)
  ''' <summary>
  ''' One to many relationship for AuditionApplicantTimeSlotModel
  ''' </summary>
  <DataMember()> Public Property AuditionApplicantTimeSlotModels As List(Of AuditionApplicantTimeSlotModel) = New List(Of AuditionApplicantTimeSlotModel)

  ''' <summary>
  ''' Returns statements to run in list order, table first and then indexes. With UseMasterDatabase
  ''' the table is "tblAuditionApplicantMaster" and every index name carries that prefix.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName As String = "tblAuditionApplicant"
    If UseMasterDatabase Then
      TableName &= "Master"
    End If
    Dim Ret As New List(Of String)
    Dim SQL As New StringBuilder
    SQL.AppendLine("CREATE TABLE " & TableName & "(")
    SQL.AppendLine("  [AuditionApplicant] [text]  Not NULL Primary Key, ")
    SQL.AppendLine("  [Audition] [text]  Not NULL, ")
    SQL.AppendLine("  [PupilID] [text]  NULL, ")
    SQL.AppendLine("  [Debtor] [text]  NULL, ")
    SQL.AppendLine("  [Booker] [text]  NULL, ")
    SQL.AppendLine("  [InvoiceTransID] [text]  NULL, ")
    SQL.AppendLine("  [Status] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [Experience] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [Reason] [nvarchar]  Not NULL, ")
    ' ApplicationDateTime must always be present, while the leave, finish and change dates may be
    ' NULL.
    SQL.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
    SQL.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [DiscountCodeID] [text]  NULL, ")
    SQL.AppendLine("  [Bursary1] [text]  NULL, ")
    SQL.AppendLine("  [Bursary2] [text]  NULL, ")
    ' SQLite has no fixed money type. A column declared [money] gets numeric affinity, so amounts
    ' are stored as integers or reals rather than as fixed-point decimals.
    SQL.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
    SQL.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
    SQL.AppendLine("  [VATCode] [text]  Not NULL, ")
    SQL.AppendLine("  [InterestSource] [text]  NULL, ")
    SQL.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
    SQL.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [AuditionResultXML] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ")
    SQL.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [LeaveReason] [text]  NULL, ")
    SQL.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [FinishDate] [datetime]  NULL, ")
    SQL.AppendLine("  [ChangeRequestDate] [datetime]  NULL, ")
    SQL.AppendLine("  [ChangeRequestInfo] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [Remission] [text]  NULL, ")
    SQL.AppendLine("  [Subsidy] [text]  NULL, ")
    SQL.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [Discount] [money]  Not NULL, ")
    SQL.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
    SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    Ret.Add(SQL.ToString)

    ' Each reference column gets its own single-column index, named TableName_Column, in a fresh
    ' StringBuilder.
    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_Audition On " & TableName & " (Audition)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_Booker On " & TableName & " (Booker)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_Bursary1 On " & TableName & " (Bursary1)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_Bursary2 On " & TableName & " (Bursary2)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_DiscountCodeID On " & TableName & " (DiscountCodeID)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransID On " & TableName & " (InvoiceTransID)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_InterestSource On " & TableName & " (InterestSource)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_LeaveReason On " & TableName & " (LeaveReason)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_AdditionalInformationForm On " & TableName & " (AdditionalInformationForm)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_Remission On " & TableName & " (Remission)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_Subsidy On " & TableName & " (Subsidy)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    SQL.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
    Ret.Add(SQL.ToString)

    SQL = New StringBuilder
    ' This composite index serves lookups on InvoiceTransID alone or on InvoiceTransID together
    ' with Audition, because SQLite can use the leftmost column of an index by itself. It does not
    ' serve lookups on Audition alone; the separate Audition index covers those.
    SQL.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransIDAudition On " & TableName & " (InvoiceTransID,Audition)")
    Ret.Add(SQL.ToString)

    Ret.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    ' The delete keeps one tblSyncTables row per table name. This table registers with 6, while
    ' the other tables in these scripts register with 1.
    Ret.Add("Insert into tblSyncTables values ('" & TableName & "',6)")

    Return Ret
  End Function
  ''' <summary>
  ''' Plain string constants rather than an Enum, each name mapped to a distinct one-letter code, so
  ''' values are handled as text.
  ''' </summary>
  Public Class StatusEnum
    Public Const Active As String = "A"
    Public Const Cancelled As String = "C"
    Public Const TransferEvent As String = "E"
    Public Const TransferGroup As String = "G"
    Public Const Invited As String = "I"
    Public Const ModificationRequested As String = "M"
    Public Const RequestedCancellation As String = "R"
    Public Const TransferStudy As String = "S"
  End Class
  ''' <summary>
  ''' Adds to the AuditionApplicantItemModels collection.
  ''' </summary>
  Public Function AddAuditionApplicantItem() As AuditionApplicantItemModel
    ' Copies the applicant's key into the new item by value, because Guid is a structure. If
    ' AuditionApplicant is changed after this call, items already added keep the old key, so the
    ' key should be final first. The same instance that went into the list is returned, so the
    ' caller's edits show in AuditionApplicantItemModels.
    Dim NewAuditionApplicantItem As New AuditionApplicantItemModel
    NewAuditionApplicantItem.AuditionApplicant = AuditionApplicant
    AuditionApplicantItemModels.Add(NewAuditionApplicantItem)
    Return NewAuditionApplicantItem
  End Function
  ''' <summary>
  ''' Adds to the AuditionApplicantTimeSlotModels collection.
  ''' </summary>
  Public Function AddAuditionApplicantTimeSlot() As AuditionApplicantTimeSlotModel
    ' Fills only the applicant link; the new slot's AuditionTimeSlot stays Guid.Empty until the
    ' caller sets it. As with items, the key is copied at call time and the returned instance is
    ' the one held in the list.
    Dim NewAuditionApplicantTimeSlot As New AuditionApplicantTimeSlotModel
    NewAuditionApplicantTimeSlot.AuditionApplicant = AuditionApplicant
    AuditionApplicantTimeSlotModels.Add(NewAuditionApplicantTimeSlot)
    Return NewAuditionApplicantTimeSlot
  End Function

  ''' <summary>
  ''' The records a save of this applicant has to write: the applicant itself (its proxy writes its
  ''' items and time slots with it) when it, an item or a time slot was added, changed or deleted.
  ''' </summary>
  Public Function GetModifiedChildren() As ObjectCollection(Of IBaseModel)
    ' The result holds either this applicant alone or nothing, and never the child models
    ' themselves. For example, if only one time slot was modified, it holds the unchanged
    ' applicant. If nothing changed anywhere, it comes back empty.
    Dim Children As New ObjectCollection(Of IBaseModel)
    ' OrElse stops at the first true test: a changed applicant skips both child scans, and Any
    ' stops at the first changed child.
    If IsAddedOrModifiedOrDeleted() OrElse AuditionApplicantItemModels.Any(Function(x) x.IsAddedOrModifiedOrDeleted()) OrElse
        AuditionApplicantTimeSlotModels.Any(Function(x) x.IsAddedOrModifiedOrDeleted()) Then
      Children.Add(Me)
    End If
    Return Children
  End Function

End Class

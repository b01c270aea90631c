''' <summary>
''' Represents one member's place in a group, extending PupilActivityModel with part, member number,
''' notes, audition, acceptance, progression and transfer details. It also supplies the SQLite
''' script for its table, indexes and reporting view. Optional dates and references are nullable, so
''' an unset value stays distinct from a real one, and the constructor resets every property
''' declared here to an empty or unset state. GetCreateSQLite returns statements meant to run in
''' list order: the table, the indexes that depend on it, the sync-table registration, a view that
''' reads the table, and then the view's sync row.
''' </summary>
Public Class GroupMemberModel
  Inherits PupilActivityModel

  ''' <summary>
  ''' Primary key of the member record. The constructor fills it with a fresh Guid, so each new
  ''' instance gets its own key unless a caller overwrites it.
  ''' </summary>
  Private _GroupMemberID As Guid
  <Runtime.Serialization.DataMember()> Public Property GroupMemberID As Guid
    Get
      Return _GroupMemberID
    End Get
    Set(value As Guid)
      _GroupMemberID = value
    End Set
  End Property
  Private _Part As String
  <Runtime.Serialization.DataMember()> Public Property Part As String
    Get
      Return _Part
    End Get
    Set(value As String)
      _Part = value
    End Set
  End Property
  Private _PartLevel As String
  <Runtime.Serialization.DataMember()> Public Property PartLevel As String
    Get
      Return _PartLevel
    End Get
    Set(value As String)
      _PartLevel = value
    End Set
  End Property
  Private _MemberNo As String
  <Runtime.Serialization.DataMember()> Public Property MemberNo As String
    Get
      Return _MemberNo
    End Get
    Set(value As String)
      _MemberNo = value
    End Set
  End Property
  Private _Notes As String
  <Runtime.Serialization.DataMember()> Public Property Notes As String
    Get
      Return _Notes
    End Get
    Set(value As String)
      _Notes = value
    End Set
  End Property
  Private _Narrative As String
  <Runtime.Serialization.DataMember()> Public Property Narrative As String
    Get
      Return _Narrative
    End Get
    Set(value As String)
      _Narrative = value
    End Set
  End Property
  ''' <summary>
  ''' Nothing means no invitation date is recorded. The nullable type lets the matching datetime
  ''' column stay NULL rather than holding a placeholder date.
  ''' </summary>
  Private _InviteAuditionSent As Date?
  <Runtime.Serialization.DataMember()> Public Property InviteAuditionSent As Date?
    Get
      Return _InviteAuditionSent
    End Get
    Set(value As Date?)
      _InviteAuditionSent = value
    End Set
  End Property
  Private _InviteAuditionApplicant As Guid?
  <Runtime.Serialization.DataMember()> Public Property InviteAuditionApplicant As Guid?
    Get
      Return _InviteAuditionApplicant
    End Get
    Set(value As Guid?)
      _InviteAuditionApplicant = value
    End Set
  End Property
  Private _AuditionApplicant As Guid?
  <Runtime.Serialization.DataMember()> Public Property AuditionApplicant As Guid?
    Get
      Return _AuditionApplicant
    End Get
    Set(value As Guid?)
      _AuditionApplicant = value
    End Set
  End Property
  Private _AuditionApprovedDate As Date?
  <Runtime.Serialization.DataMember()> Public Property AuditionApprovedDate As Date?
    Get
      Return _AuditionApprovedDate
    End Get
    Set(value As Date?)
      _AuditionApprovedDate = value
    End Set
  End Property
  ''' <summary>
  ''' A plain Boolean, so it is always False or True, matching the Not NULL ShareContactInfo column.
  ''' </summary>
  Private _ShareContactInfo As Boolean
  <Runtime.Serialization.DataMember()> Public Property ShareContactInfo As Boolean
    Get
      Return _ShareContactInfo
    End Get
    Set(value As Boolean)
      _ShareContactInfo = value
    End Set
  End Property
  ''' <summary>
  ''' Nullable here, but the view joins tblAcademicYear with an inner join, so a member saved
  ''' without an academic year does not appear in vw_GroupMember.
  ''' </summary>
  Private _AcademicYear As Guid?
  <Runtime.Serialization.DataMember()> Public Property AcademicYear As Guid?
    Get
      Return _AcademicYear
    End Get
    Set(value As Guid?)
      _AcademicYear = value
    End Set
  End Property
  Private _AcceptedDate As Date?
  <Runtime.Serialization.DataMember()> Public Property AcceptedDate As Date?
    Get
      Return _AcceptedDate
    End Get
    Set(value As Date?)
      _AcceptedDate = value
    End Set
  End Property

#Region "Progress"
  ''' <summary>
  ''' Nullable reference stored as text in the ProgressedFrom column, which has its own index for
  ''' lookups by this value.
  ''' </summary>
  Private _ProgressedFrom As Guid?
  <Runtime.Serialization.DataMember()> Public Property ProgressedFrom As Guid?
    Get
      Return _ProgressedFrom
    End Get
    Set(value As Guid?)
      _ProgressedFrom = value
    End Set
  End Property
  Private _ProgressedNotification As Date?
  <Runtime.Serialization.DataMember()> Public Property ProgressedNotification As Date?
    Get
      Return _ProgressedNotification
    End Get
    Set(value As Date?)
      _ProgressedNotification = value
    End Set
  End Property
#End Region

#Region "Transfer"
  ''' <summary>
  ''' Nullable reference stored in the TransferedFrom column, which is indexed like ProgressedFrom.
  ''' </summary>
  Private _TransferedFrom As Guid?
  <Runtime.Serialization.DataMember()> Public Property TransferedFrom As Guid?
    Get
      Return _TransferedFrom
    End Get
    Set(value As Guid?)
      _TransferedFrom = value
    End Set
  End Property
#End Region
#Region "Status"
  ''' <summary>
  ''' Holds the twelve status codes as string constants rather than an Enum, so they compare
  ''' directly with string values. Each letter is distinct, so an exact match picks one status. The
  ''' letters do not always follow the names' initials; for example, Considering is L and
  ''' Progressing is Z.
  ''' </summary>
  Public Class StatusEnum
    Public Const Active = "A"
    Public Const Cancelled = "C"
    Public Const OfferDeclined = "D"
    Public Const Evaluating = "E"
    Public Const Considering = "L"
    Public Const ModificationRequested = "M"
    Public Const Offered = "O"
    Public Const RequestedCancellation = "R"
    Public Const SubmittedAudition = "S"
    Public Const ValidationRequired = "V"
    Public Const Waiting = "W"
    Public Const Progressing = "Z"
  End Class

#End Region

  ''' <summary>
  ''' Resets every property this class declares. GroupMemberID gets a new Guid, the text properties
  ''' get empty strings for their Not NULL columns, ShareContactInfo gets False, and each nullable
  ''' value gets Nothing, which leaves its HasValue False.
  ''' </summary>
  Sub New()
    ' Calling the base constructor first lets PupilActivityModel set up its own state before this
    ' class assigns its defaults.
    MyBase.New()
    GroupMemberID = Guid.NewGuid
    Part = ""
    PartLevel = ""
    MemberNo = ""
    Notes = ""
    Narrative = ""
    InviteAuditionSent = Nothing
    InviteAuditionApplicant = Nothing
    AuditionApplicant = Nothing
    AuditionApprovedDate = Nothing
    ShareContactInfo = False
    AcademicYear = Nothing
    AcceptedDate = Nothing
    ProgressedFrom = Nothing
    ProgressedNotification = Nothing
    TransferedFrom = Nothing
  End Sub

  ''' <summary>
  ''' With UseMasterDatabase True every table statement targets tblGroupMemberMaster; for example,
  ''' the first index becomes tblGroupMemberMaster_ProgressedFrom. With False they target
  ''' tblGroupMember. Each statement is built in a fresh StringBuilder and added as one list entry,
  ''' so a caller can run them one at a time.
  ''' </summary>
  Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
    Dim TableName = "tblGroupMember"
    If UseMasterDatabase Then TableName &= "Master"

    Dim Ret As New List(Of String)
    Dim SB As Text.StringBuilder

    'Create Table
    SB = New Text.StringBuilder
    ' The table holds more columns than this class declares, such as GroupID, PupilID, Status, the
    ' bursary and discount fields and the six term invoice lines. Only the columns marked Not NULL
    ' need a value on every insert.
    SB.AppendLine("CREATE TABLE " & TableName & "(")
    ' Guids go into text columns because SQLite has no Guid type. nvarchar also gets text
    ' affinity, since the type name contains CHAR.
    SB.AppendLine("  [GroupMemberID] [text]  Not NULL Primary Key, ")
    SB.AppendLine("  [GroupID] [text]  Not NULL, ")
    ' PupilID may be NULL in the table, but the view's inner join on vw_Pupil leaves such rows out
    ' of vw_GroupMember.
    SB.AppendLine("  [PupilID] [text]  NULL, ")
    SB.AppendLine("  [Status] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [StartDate] [datetime]  NULL, ")
    SB.AppendLine("  [FinishDate] [datetime]  NULL, ")
    SB.AppendLine("  [Subject] [text]  NULL, ")
    SB.AppendLine("  [Part] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [PartLevel] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [MemberNo] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Booker] [text]  NULL, ")
    SB.AppendLine("  [InterestSource] [text]  NULL, ")
    SB.AppendLine("  [LeaveReason] [text]  NULL, ")
    ' ApplicationDateTime and the nvarchar columns such as ApplicationRef,
    ' AdditionalInformationXML and Tags are Not NULL, so an insert must give each a value, an
    ' empty string included.
    SB.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
    SB.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
    SB.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Debtor] [text]  NULL, ")
    SB.AppendLine("  [ActivityRate] [text]  NULL, ")
    SB.AppendLine("  [DiscountCodeID] [text]  NULL, ")
    SB.AppendLine("  [Bursary1] [text]  NULL, ")
    SB.AppendLine("  [Bursary2] [text]  NULL, ")
    ' The money columns are Not NULL, so an insert must supply an amount, zero included, rather
    ' than leaving them empty.
    SB.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
    SB.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
    SB.AppendLine("  [Remission] [text]  NULL, ")
    SB.AppendLine("  [Subsidy] [text]  NULL, ")
    SB.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Discount] [money]  Not NULL, ")
    SB.AppendLine("  [VATCode] [text]  Not NULL, ")
    SB.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Experience] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [Reason] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [InviteAuditionSent] [datetime]  NULL, ")
    SB.AppendLine("  [InviteAuditionApplicant] [text]  NULL, ")
    SB.AppendLine("  [AuditionApplicant] [text]  NULL, ")
    SB.AppendLine("  [AuditionApprovedDate] [datetime]  NULL, ")
    ' Declared as bit while RecordDeleted below is boolean. In SQLite both type names give NUMERIC
    ' affinity, so the two columns store values the same way.
    SB.AppendLine("  [ShareContactInfo] [bit]  Not NULL, ")
    SB.AppendLine("  [LeaveRequestNotificationDate] [datetime]  NULL, ")
    SB.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ")
    SB.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ")
    SB.AppendLine("  [AcademicYear] [text]  NULL, ")
    SB.AppendLine("  [OfferDate] [datetime]  NULL, ")
    SB.AppendLine("  [AcceptedDate] [datetime]  NULL, ")
    SB.AppendLine("  [ProgressedFrom] [text]  NULL, ")
    SB.AppendLine("  [ProgressedNotification] [datetime]  NULL, ")
    SB.AppendLine("  [TransferedFrom] [text]  NULL, ")
    ' Six separate term columns rather than a child table, each with its own index further down.
    SB.AppendLine("  [Term1InvoiceLineID] [text]  NULL, ")
    SB.AppendLine("  [Term2InvoiceLineID] [text]  NULL, ")
    SB.AppendLine("  [Term3InvoiceLineID] [text]  NULL, ")
    SB.AppendLine("  [Term4InvoiceLineID] [text]  NULL, ")
    SB.AppendLine("  [Term5InvoiceLineID] [text]  NULL, ")
    SB.AppendLine("  [Term6InvoiceLineID] [text]  NULL, ")
    ' The same three trailing columns, RecordDeleted, ModifiedDateTime and LastSyncDateTime, also
    ' close tblGroupEvidence.
    SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
    SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
    SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
    Ret.Add(SB.ToString)

    'Add Index
    SB = New Text.StringBuilder
    ' One single-column index per reference column, so filtering or joining on any of them can use
    ' an index. Index names are prefixed with the table name because SQLite index names must be
    ' unique in the database, and this keeps the master and normal tables from clashing.
    SB.AppendLine("CREATE INDEX " & TableName & "_ProgressedFrom On " & TableName & " (ProgressedFrom)")
    Ret.Add(SB.ToString)

    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_ActivityRate On " & TableName & " (ActivityRate)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_AuditionApplicant On " & TableName & " (AuditionApplicant)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_InviteAuditionApplicant On " & TableName & " (InviteAuditionApplicant)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Booker On " & TableName & " (Booker)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Bursary1 On " & TableName & " (Bursary1)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Bursary2 On " & TableName & " (Bursary2)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_DiscountCodeID On " & TableName & " (DiscountCodeID)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Term1InvoiceLineID On " & TableName & " (Term1InvoiceLineID)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Term2InvoiceLineID On " & TableName & " (Term2InvoiceLineID)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Term3InvoiceLineID On " & TableName & " (Term3InvoiceLineID)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Term4InvoiceLineID On " & TableName & " (Term4InvoiceLineID)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Term5InvoiceLineID On " & TableName & " (Term5InvoiceLineID)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Term6InvoiceLineID On " & TableName & " (Term6InvoiceLineID)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_GroupID On " & TableName & " (GroupID)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_InterestSource On " & TableName & " (InterestSource)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_LeaveReason On " & TableName & " (LeaveReason)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_AdditionalInformationForm On " & TableName & " (AdditionalInformationForm)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Remission On " & TableName & " (Remission)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Subject On " & TableName & " (Subject)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Subsidy On " & TableName & " (Subsidy)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_Status On " & TableName & " (Status)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    ' Composite index for lookups by group within an academic year. SQLite can also use it for
    ' GroupID alone, since that is its leading column.
    SB.AppendLine("CREATE INDEX " & TableName & "_GroupIDAcademicYear On " & TableName & " (GroupID,AcademicYear)")
    Ret.Add(SB.ToString)
    SB = New Text.StringBuilder
    SB.AppendLine("CREATE INDEX " & TableName & "_TransferedFrom On " & TableName & " (TransferedFrom)")
    Ret.Add(SB.ToString)


    ' Replaces any earlier tblSyncTables row for this table name, then registers the table with
    ' the value 6.
    Ret.Add("delete from tblSyncTables where TableName='" & TableName & "'")
    Ret.Add("Insert into tblSyncTables values ('" & TableName & "',6)")


    'Create View
    SB = New Text.StringBuilder
    SB.AppendLine("")
    SB.AppendLine("-- DO NOT REMOVE THE VERSION NO")
    SB.AppendLine("-- It is used by VSEditor to generate code.  Update the version number if the design of the view changes")
    ' The version written here, 9, equals the value inserted for vw_GroupMember in tblSyncTables
    ' at the end, so keep the two equal when the view changes.
    SB.AppendLine("-- Version=9")
    SB.AppendLine("CREATE View [vw_GroupMember]")
    SB.AppendLine("As")
    SB.AppendLine("Select ")
    SB.AppendLine("	DC.ContactID,")
    ' Individual is the constant 1 in every view row, whatever the debtor contact's own Individual
    ' flag is.
    SB.AppendLine("	1 As Individual,")
    SB.AppendLine("	DC.Title,")
    SB.AppendLine("	DC.FirstName,")
    ' For an individual debtor the view shows the last name as ContactName; otherwise it shows the
    ' contact's ContactName. When there is no debtor, both are NULL because of the left join.
    SB.AppendLine("	Case DC.Individual")
    SB.AppendLine("		when 1 then DC.LastName")
    SB.AppendLine("		else DC.ContactName")
    SB.AppendLine("	end As ContactName,")
    SB.AppendLine("	DC.Email,")
    SB.AppendLine("	vw_Pupil.Mobile1,")
    SB.AppendLine("	tblGroup.GroupDsc,")
    SB.AppendLine("	Status,")
    SB.AppendLine("	StartDate,")
    SB.AppendLine("	FinishDate,")
    SB.AppendLine("	LeaveReasonDsc,")
    SB.AppendLine("	MemberNo,")
    SB.AppendLine("	Part,")
    SB.AppendLine("	SubjectDsc,")
    SB.AppendLine("	vw_Pupil.PupilID,")
    SB.AppendLine("	vw_Pupil.PupilNo,")
    SB.AppendLine("	vw_Pupil.Adult,")
    SB.AppendLine("	vw_Pupil.DOB,")
    SB.AppendLine("	vw_Pupil.DietaryNeeds,")
    SB.AppendLine("	vw_Pupil.MedicalNotes,")
    SB.AppendLine("	vw_Pupil.UPID,")
    SB.AppendLine("	vw_Pupil.SEND,")
    SB.AppendLine("	vw_Pupil.LookedAfterChild,")
    SB.AppendLine("	vw_Pupil.BeenInCare,")
    SB.AppendLine("	vw_Pupil.TimeInCare,")
    SB.AppendLine("	vw_Pupil.YoungCarer,")
    SB.AppendLine("	vw_Pupil.GenderDsc,")
    SB.AppendLine("	vw_Pupil.FirstName as PupilFirstName,")
    SB.AppendLine("	vw_Pupil.LastName as PupilLastName,")
    SB.AppendLine("	vw_Pupil.LandLine1,")
    SB.AppendLine("	vw_Pupil.Notes,")
    SB.AppendLine("	vw_Pupil.WorkEmail,")
    SB.AppendLine("	vw_Pupil.BlockAllCommunication,")
    SB.AppendLine("	vw_Pupil.DisabilityNote,")
    SB.AppendLine("	vw_Pupil.DisabilityDsc1,")
    SB.AppendLine("	vw_Pupil.DisabilityDsc2,")
    SB.AppendLine("	vw_Pupil.DisabilityDsc3,")
    SB.AppendLine("	vw_Pupil.DisabilityDsc4,")
    SB.AppendLine("	vw_Pupil.DisabilityDsc5,")
    SB.AppendLine("	vw_Pupil.DisabilityDsc6,")
    SB.AppendLine("	vw_Pupil.DisabilityDsc7,")
    SB.AppendLine("	vw_Pupil.DisabilityDsc8,")
    SB.AppendLine("	vw_Pupil.EthnicGroupDsc,")
    SB.AppendLine("	vw_Pupil.PupilSchoolYear,")
    SB.AppendLine("	vw_Pupil.PupilSchoolYearDsc,")
    SB.AppendLine("	vw_Pupil.Age,")
    SB.AppendLine("	Debtor,")
    SB.AppendLine("	DC.AddressLine1,")
    SB.AppendLine("	DC.AddressLine2,")
    SB.AppendLine("	DC.Town,")
    SB.AppendLine("	DC.County,")
    SB.AppendLine("	DC.PostCode,")
    ' fnc_MonthsDiff is not a built-in SQLite function, so it has to be registered on the
    ' connection before the view is queried.
    SB.AppendLine("	fnc_MonthsDiff(StartDate,FinishDate) as MembershipDuration,")
    SB.AppendLine("	tblAcademicYear.AcademicYear,")
    SB.AppendLine("	tblAcademicYear.AcademicYearNo")
    SB.AppendLine("	from tblGroupMember")
    ' The three inner joins keep only members with a matching academic year, pupil and group. A
    ' row with a NULL AcademicYear or PupilID, or with a key that has no match, is left out of the
    ' view.
    SB.AppendLine("	inner join tblAcademicYear on tblAcademicYear.AcademicYear=tblGroupMember.AcademicYear")
    SB.AppendLine("	inner join vw_Pupil on vw_pupil.PupilID=tblGroupMember.PupilID")
    SB.AppendLine("	inner join tblGroup on tblGroup.GroupId=tblGroupMember.GroupId")
    ' The left joins keep members that have no debtor, subject or leave reason, filling those view
    ' columns with NULL.
    SB.AppendLine("	left join tblContact DC on DC.ContactID=tblGroupMember.Debtor")
    SB.AppendLine("	left join tblSubject on tblSubject.Subject=tblGroupMember.Subject")
    SB.AppendLine("	left join tblLeaveReason on tblLeaveReason.LeaveReason=tblGroupMember.LeaveReason")
    SB.AppendLine("")
    Ret.Add(SB.ToString)

    ' Registers the view in tblSyncTables with the same number as its Version comment line.
    Ret.Add("Insert into tblSyncTables values ('vw_GroupMember',9)")

    Return Ret
  End Function
End Class

' Holds the data for an exam session, its subject links and its bookable time slots as
' serializable models, and builds the SQLite statements that create each model's local table.
' ExamSessionModel owns a list of ExamSessionTimeSlotModel, and AddExamSessionTimeSlot is the path
' that creates a slot tied to the session's key. Subject links are not held in any collection
' here; they refer to their session only through the ExamSession key they carry. Each
' GetCreateSQLite returns statements in the order they must run: create the table, then its
' indexes, then replace the table's row in tblSyncTables. Passing True for UseMasterDatabase adds
' the suffix "Master" to every table and index name, so a second copy of the schema can sit in the
' same database.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class ExamSessionModel
    Inherits RecordCardBaseModel

#Region "Private Variables"

    ''' <summary>
    ''' Starts as a fresh Guid, so a new session has its own key before it is saved.
    ''' AddExamSessionTimeSlot copies this value into each slot it creates.
    ''' </summary>
    Private _ExamSession As Guid = Guid.NewGuid
    Private _ExamSessionDsc As String = ""
    Private _ExamSessionCode As String = ""
    Private _ServiceType As Guid = Guid.Empty
    ''' <summary>
    ''' All four dates default to the local time at construction, so StartDate equals EndDate and
    ''' OpenDate equals CloseDate until a caller sets them. Nothing here checks that a start comes
    ''' before its end.
    ''' </summary>
    Private _StartDate As DateTime = DateTime.Now
    Private _EndDate As DateTime = DateTime.Now
    Private _AcademicYear As Guid = Guid.Empty
    Private _FullDsc As String = ""
    Private _Audience As String = ""
    ''' <summary>
    ''' The Guid? fields map to the columns the table allows to be NULL. Plain Guid fields start at
    ''' Guid.Empty rather than Nothing and map to NOT NULL columns.
    ''' </summary>
    Private _ActivitySection As Guid? = Nothing
    Private _ActivityLevel As Guid? = Nothing
    Private _MinimumRequirements As String = ""
    Private _Instructions As String = ""
    Private _LedgerCode As Guid = Guid.Empty
    ''' <summary>
    ''' Holds one of the one-letter ExamSessionStatusEnum codes. A new session starts as Live.
    ''' </summary>
    Private _ExamSessionStatus As String = ExamSessionStatusEnum.Live
    Private _ExamBoard As Guid = Guid.Empty
    Private _VATCode As Guid = Guid.Empty
    Private _AdditionalInformationForm As Guid? = Nothing
    Private _OpenDate As DateTime = DateTime.Now
    Private _CloseDate As DateTime = DateTime.Now
    Private _RequestSubject As Boolean = False
    Private _RequestGrade As Boolean = False
    Private _RequestTimeSlot As Boolean = False
    Private _RequestUnavailableDates As Boolean = False
    Private _RequestTeacherPermission As Boolean = False
    Private _RequestPrerequisite As Boolean = False
    Private _PrerequisiteQuestion As String = ""
    Private _RequestPrerequisiteDate As Boolean = False
    Private _ImageExists As Boolean = False
    Private _Tags As String = ""
    Private _RequestTeacherText As String = ""
    Private _CertificateOffered As Boolean = False
    Private _CertificateCost As Decimal = 0
    ''' <summary>
    ''' Created up front so AddExamSessionTimeSlot works on a new model without any setup. The
    ''' property setter replaces the whole list and accepts Nothing, and Add then throws
    ''' NullReferenceException.
    ''' </summary>
    Private _ExamSessionTimeSlotModels As New List(Of ExamSessionTimeSlotModel)
#End Region

#Region "Public Enumerator"
    ''' <summary>
    ''' A class of string constants rather than an Enum, so the status stays a plain string that
    ''' matches the nvarchar ExamSessionStatus column.
    ''' </summary>
    Public Class ExamSessionStatusEnum
        Public Const Live As String = "L"
        Public Const Pending As String = "P"
    End Class

#End Region

#Region "Public properties"
    ''' <summary>
    ''' Also returned as RecordUniqueID. Changing it after slots exist does not update their
    ''' ExamSession values, because each slot keeps the copy it was given when it was created.
    ''' </summary>
    <DataMember>
    Public Property ExamSession As Guid
        Get
            Return _ExamSession
        End Get
        Set(value As Guid)
            _ExamSession = value
        End Set
    End Property

    <DataMember>
    Public Property ExamSessionDsc As String
        Get
            Return _ExamSessionDsc
        End Get
        Set(value As String)
            _ExamSessionDsc = value
        End Set
    End Property

    <DataMember>
    Public Property ExamSessionCode As String
        Get
            Return _ExamSessionCode
        End Get
        Set(value As String)
            _ExamSessionCode = value
        End Set
    End Property

    <DataMember>
    Public Property ServiceType As Guid
        Get
            Return _ServiceType
        End Get
        Set(value As Guid)
            _ServiceType = value
        End Set
    End Property

    <DataMember>
    Public Property StartDate As DateTime
        Get
            Return _StartDate
        End Get
        Set(value As DateTime)
            _StartDate = value
        End Set
    End Property

    <DataMember>
    Public Property EndDate As DateTime
        Get
            Return _EndDate
        End Get
        Set(value As DateTime)
            _EndDate = value
        End Set
    End Property

    <DataMember>
    Public Property AcademicYear As Guid
        Get
            Return _AcademicYear
        End Get
        Set(value As Guid)
            _AcademicYear = value
        End Set
    End Property

    <DataMember>
    Public Property FullDsc As String
        Get
            Return _FullDsc
        End Get
        Set(value As String)
            _FullDsc = value
        End Set
    End Property

    <DataMember>
    Public Property Audience As String
        Get
            Return _Audience
        End Get
        Set(value As String)
            _Audience = value
        End Set
    End Property

    <DataMember>
    Public Property ActivitySection As Guid?
        Get
            Return _ActivitySection
        End Get
        Set(value As Guid?)
            _ActivitySection = value
        End Set
    End Property

    <DataMember>
    Public Property ActivityLevel As Guid?
        Get
            Return _ActivityLevel
        End Get
        Set(value As Guid?)
            _ActivityLevel = value
        End Set
    End Property

    <DataMember>
    Public Property MinimumRequirements As String
        Get
            Return _MinimumRequirements
        End Get
        Set(value As String)
            _MinimumRequirements = value
        End Set
    End Property

    <DataMember>
    Public Property Instructions As String
        Get
            Return _Instructions
        End Get
        Set(value As String)
            _Instructions = value
        End Set
    End Property

    ' Load state of the long text fields that the V5 record cards read on demand: _Read once
    ' loaded, _Reading while a load runs, _Modified once edited. Client-side only.
    Public Property FullDsc_Modified As Boolean = False
    Public Property FullDsc_Read As Boolean = False
    Public Property FullDsc_Reading As Boolean = False
    Public Property Audience_Modified As Boolean = False
    Public Property Audience_Read As Boolean = False
    Public Property Audience_Reading As Boolean = False
    Public Property MinimumRequirements_Modified As Boolean = False
    Public Property MinimumRequirements_Read As Boolean = False
    Public Property MinimumRequirements_Reading As Boolean = False
    Public Property Instructions_Modified As Boolean = False
    Public Property Instructions_Read As Boolean = False
    Public Property Instructions_Reading As Boolean = False

    <DataMember>
    Public Property LedgerCode As Guid
        Get
            Return _LedgerCode
        End Get
        Set(value As Guid)
            _LedgerCode = value
        End Set
    End Property

    ''' <summary>
    ''' The setter does not check the value, so any string can be stored, not only the
    ''' ExamSessionStatusEnum codes.
    ''' </summary>
    <DataMember>
    Public Property ExamSessionStatus As String
        Get
            Return _ExamSessionStatus
        End Get
        Set(value As String)
            _ExamSessionStatus = value
        End Set
    End Property

    <DataMember>
    Public Property ExamBoard As Guid
        Get
            Return _ExamBoard
        End Get
        Set(value As Guid)
            _ExamBoard = value
        End Set
    End Property

    <DataMember>
    Public Property VATCode As Guid
        Get
            Return _VATCode
        End Get
        Set(value As Guid)
            _VATCode = value
        End Set
    End Property

    <DataMember>
    Public Property AdditionalInformationForm As Guid?
        Get
            Return _AdditionalInformationForm
        End Get
        Set(value As Guid?)
            _AdditionalInformationForm = value
        End Set
    End Property

    <DataMember>
    Public Property OpenDate As DateTime
        Get
            Return _OpenDate
        End Get
        Set(value As DateTime)
            _OpenDate = value
        End Set
    End Property

    <DataMember>
    Public Property CloseDate As DateTime
        Get
            Return _CloseDate
        End Get
        Set(value As DateTime)
            _CloseDate = value
        End Set
    End Property

    <DataMember>
    Public Property RequestSubject As Boolean
        Get
            Return _RequestSubject
        End Get
        Set(value As Boolean)
            _RequestSubject = value
        End Set
    End Property

    <DataMember>
    Public Property RequestGrade As Boolean
        Get
            Return _RequestGrade
        End Get
        Set(value As Boolean)
            _RequestGrade = value
        End Set
    End Property

    <DataMember>
    Public Property RequestTimeSlot As Boolean
        Get
            Return _RequestTimeSlot
        End Get
        Set(value As Boolean)
            _RequestTimeSlot = value
        End Set
    End Property

    <DataMember>
    Public Property RequestUnavailableDates As Boolean
        Get
            Return _RequestUnavailableDates
        End Get
        Set(value As Boolean)
            _RequestUnavailableDates = value
        End Set
    End Property

    <DataMember>
    Public Property RequestTeacherPermission As Boolean
        Get
            Return _RequestTeacherPermission
        End Get
        Set(value As Boolean)
            _RequestTeacherPermission = value
        End Set
    End Property

    <DataMember>
    Public Property RequestPrerequisite As Boolean
        Get
            Return _RequestPrerequisite
        End Get
        Set(value As Boolean)
            _RequestPrerequisite = value
        End Set
    End Property

    <DataMember>
    Public Property PrerequisiteQuestion As String
        Get
            Return _PrerequisiteQuestion
        End Get
        Set(value As String)
            _PrerequisiteQuestion = value
        End Set
    End Property

    <DataMember>
    Public Property RequestPrerequisiteDate As Boolean
        Get
            Return _RequestPrerequisiteDate
        End Get
        Set(value As Boolean)
            _RequestPrerequisiteDate = value
        End Set
    End Property

    <DataMember>
    Public Property ImageExists As Boolean
        Get
            Return _ImageExists
        End Get
        Set(value As Boolean)
            _ImageExists = value
        End Set
    End Property

    <DataMember>
    Public Property Tags As String
        Get
            Return _Tags
        End Get
        Set(value As String)
            _Tags = value
        End Set
    End Property

    <DataMember>
    Public Property RequestTeacherText As String
        Get
            Return _RequestTeacherText
        End Get
        Set(value As String)
            _RequestTeacherText = value
        End Set
    End Property

    <DataMember>
    Public Property CertificateOffered As Boolean
        Get
            Return _CertificateOffered
        End Get
        Set(value As Boolean)
            _CertificateOffered = value
        End Set
    End Property

    ''' <summary>
    ''' Maps to the money column CertificateCost. The separate Cost property and the _Modified,
    ''' _Read and _Reading flags have no column in the table that GetCreateSQLite creates.
    ''' </summary>
    <DataMember>
    Public Property CertificateCost As Decimal
        Get
            Return _CertificateCost
        End Get
        Set(value As Decimal)
            _CertificateCost = value
        End Set
    End Property

    ''' <summary>
    ''' The session's entry cost (V5's field, as in its syncExamSessionModel).
    ''' </summary>
    <DataMember>
    Public Property Cost As Decimal = 0

    ''' <summary>
    ''' Marked DataMember, so the slot list is serialized together with the session that holds it.
    ''' </summary>
    <DataMember>
    Public Property ExamSessionTimeSlotModels As List(Of ExamSessionTimeSlotModel)
        Get
            Return _ExamSessionTimeSlotModels
        End Get
        Set(value As List(Of ExamSessionTimeSlotModel))
            _ExamSessionTimeSlotModels = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the session's own description text rather than a fixed type label, so the value
    ''' changes whenever ExamSessionDsc changes.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ExamSessionDsc
        End Get
    End Property

    ''' <summary>
    ''' Always names the table without the "Master" suffix, whatever UseMasterDatabase was when the
    ''' table was created.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblExamSession"
        End Get
    End Property

    ''' <summary>
    ''' The base class's record key is the ExamSession Guid, the same value stored in the table's
    ''' primary key column.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ExamSession
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Creates a slot with its own new key and stamps it with the session's current key. The slot
    ''' is appended to the list and returned so the caller can fill in SlotTime, spaces and
    ''' duration. Nothing checks for duplicates, so two calls add two separate slots, possibly with
    ''' the same SlotTime.
    ''' </summary>
    Public Function AddExamSessionTimeSlot() As ExamSessionTimeSlotModel

        Dim _Model As New ExamSessionTimeSlotModel
        _Model.ExamSession = Me.ExamSession
        ExamSessionTimeSlotModels.Add(_Model)
        Return _Model

    End Function


    ''' <summary>
    ''' Returns the statements that build the session table in run order: the CREATE TABLE, nine
    ''' CREATE INDEX statements, then a delete and an insert on tblSyncTables. For example, True
    ''' gives the table name tblExamSessionMaster and index names such as
    ''' tblExamSessionMaster_AcademicYear. Nothing checks whether the table already exists, so
    ''' running the list again on an existing table fails at the CREATE TABLE.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim _Table As String = "tblExamSession"

        ' The suffix is added before any statement is built, so the table, the index names and the
        ' tblSyncTables row all use the same name.
        If UseMasterDatabase = True Then
            _Table &= "Master"
        End If

        Dim _List As New List(Of String)
        Dim _SQL As New StringBuilder

        _SQL.AppendLine("CREATE TABLE " & _Table & "(")
        ' Guid keys are stored as text. The bracketed SQL Server style type names such as
        ' nvarchar, bit and money are accepted by SQLite, which gives each column a type affinity
        ' from its declared name.
        _SQL.AppendLine("  [ExamSession] [text]  Not NULL Primary Key, ")
        _SQL.AppendLine("  [ExamSessionDsc] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [ExamSessionCode] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [ServiceType] [text]  Not NULL, ")
        _SQL.AppendLine("  [StartDate] [datetime]  Not NULL, ")
        _SQL.AppendLine("  [EndDate] [datetime]  Not NULL, ")
        _SQL.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        _SQL.AppendLine("  [FullDsc] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [Audience] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [ActivitySection] [text]  NULL, ")
        _SQL.AppendLine("  [ActivityLevel] [text]  NULL, ")
        _SQL.AppendLine("  [MinimumRequirements] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [Instructions] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [LedgerCode] [text]  Not NULL, ")
        _SQL.AppendLine("  [ExamSessionStatus] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [ExamBoard] [text]  Not NULL, ")
        _SQL.AppendLine("  [VATCode] [text]  Not NULL, ")
        _SQL.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
        _SQL.AppendLine("  [OpenDate] [datetime]  Not NULL, ")
        _SQL.AppendLine("  [CloseDate] [datetime]  Not NULL, ")
        _SQL.AppendLine("  [RequestSubject] [bit]  Not NULL, ")
        _SQL.AppendLine("  [RequestGrade] [bit]  Not NULL, ")
        _SQL.AppendLine("  [RequestTimeSlot] [bit]  Not NULL, ")
        _SQL.AppendLine("  [RequestUnavailableDates] [bit]  Not NULL, ")
        _SQL.AppendLine("  [RequestTeacherPermission] [bit]  Not NULL, ")
        _SQL.AppendLine("  [RequestPrerequisite] [bit]  Not NULL, ")
        _SQL.AppendLine("  [PrerequisiteQuestion] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [RequestPrerequisiteDate] [bit]  Not NULL, ")
        _SQL.AppendLine("  [ImageExists] [bit]  Not NULL, ")
        _SQL.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [RequestTeacherText] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [CertificateOffered] [bit]  Not NULL, ")
        _SQL.AppendLine("  [CertificateCost] [money]  Not NULL, ")
        ' Only the session table has an Archive column; the subject and time slot tables do not.
        ' The constructor sets Archive to False, which gives this NOT NULL column a value on a new
        ' model.
        _SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        ' Each of the three tables ends with these three columns. None of them has a backing field
        ' in the models shown here.
        _SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        ' Each index name starts with the table name. SQLite index names are unique across the
        ' whole database, so this prefix keeps the master and non-master indexes from clashing.
        _SQL.AppendLine("CREATE INDEX " & _Table & "_AcademicYear On " & _Table & " (AcademicYear)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ActivityLevel On " & _Table & " (ActivityLevel)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ActivitySection On " & _Table & " (ActivitySection)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ExamBoard On " & _Table & " (ExamBoard)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_LedgerCode On " & _Table & " (LedgerCode)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_AdditionalInformationForm On " & _Table & " (AdditionalInformationForm)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ServiceType On " & _Table & " (ServiceType)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_VATCode On " & _Table & " (VATCode)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        ' ExamSessionCode is indexed for lookups but is not unique, so two sessions can share a
        ' code.
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ExamSessionCode On " & _Table & " (ExamSessionCode)")
        _List.Add(_SQL.ToString)

        ' Deleting before inserting leaves exactly one tblSyncTables row for this table name, even
        ' when the list is run more than once. The insert gives its values by position: the table
        ' name, then 1.
        _List.Add("delete from tblSyncTables where TableName='" & _Table & "'")
        _List.Add("Insert into tblSyncTables values ('" & _Table & "',1)")

        Return _List
    End Function

    ''' <summary>
    ''' Archive is set after the base constructor has run, so every new session starts with Archive
    ''' False whatever the base class set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Archive = False
    End Sub

End Class

''' <summary>
''' A link row that pairs one session with one subject by their keys. ExamSession starts as
''' Guid.Empty, so the caller must set it, because no session model creates these rows.
''' </summary>
Public Class ExamSessionSubjectModel
    Inherits ListBaseModel

#Region "Private Variables"

    ''' <summary>
    ''' Each link gets its own new key. Nothing here stops the same session and subject being paired
    ''' twice.
    ''' </summary>
    Private _ExamSessionSubject As Guid = Guid.NewGuid
    Private _ExamSession As Guid = Guid.Empty
    Private _Subject As Guid = Guid.Empty

#End Region

#Region "Public properties"
    <DataMember>
    Public Property ExamSessionSubject As Guid
        Get
            Return _ExamSessionSubject
        End Get
        Set(value As Guid)
            _ExamSessionSubject = value
        End Set
    End Property

    <DataMember>
    Public Property ExamSession As Guid
        Get
            Return _ExamSession
        End Get
        Set(value As Guid)
            _ExamSession = value
        End Set
    End Property

    <DataMember>
    Public Property Subject As Guid
        Get
            Return _Subject
        End Get
        Set(value As Guid)
            _Subject = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Builds the link table the same way as the session table, with no Archive column. Both key
    ''' columns are indexed, so links can be looked up from the session side or from the subject
    ''' side.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim _Table As String = "tblExamSessionSubject"

        If UseMasterDatabase = True Then
            _Table &= "Master"
        End If

        Dim _List As New List(Of String)
        Dim _SQL As New StringBuilder

        _SQL.AppendLine("CREATE TABLE " & _Table & "(")
        _SQL.AppendLine("  [ExamSessionSubject] [text]  Not NULL Primary Key, ")
        _SQL.AppendLine("  [ExamSession] [text]  Not NULL, ")
        _SQL.AppendLine("  [Subject] [text]  Not NULL, ")
        _SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ExamSession On " & _Table & " (ExamSession)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_Subject On " & _Table & " (Subject)")
        _List.Add(_SQL.ToString)

        ' Resets the tblSyncTables row for the link table in the same delete-then-insert way.
        _List.Add("delete from tblSyncTables where TableName='" & _Table & "'")
        _List.Add("Insert into tblSyncTables values ('" & _Table & "',1)")

        Return _List
    End Function

End Class

''' <summary>
''' One bookable time slot in a session. AddExamSessionTimeSlot on the session sets its ExamSession
''' key, while a slot created directly keeps Guid.Empty until the caller sets it.
''' </summary>
Public Class ExamSessionTimeSlotModel
    Inherits ListBaseModel

#Region "Private Variables"

    Private _ExamSessionTimeSlot As Guid = Guid.NewGuid
    Private _ExamSession As Guid = Guid.Empty
    Private _SlotTime As DateTime = DateTime.Now
    ''' <summary>
    ''' Both space counts are Byte and map to tinyint columns, so they range from 0 to 255.
    ''' Converting a larger Integer to Byte throws OverflowException. No rule here keeps
    ''' AllocatedSpaces at or below AvailableSpaces.
    ''' </summary>
    Private _AvailableSpaces As Byte = 0
    Private _AllocatedSpaces As Byte = 0
    ''' <summary>
    ''' Stored as a whole number in an int column. The code does not fix what unit it is measured
    ''' in.
    ''' </summary>
    Private _Duration As Integer = 0
    ''' <summary>
    ''' Nothing until an applicant is set, which matches the NULL-allowed ExamSessionApplicant
    ''' column.
    ''' </summary>
    Private _ExamSessionApplicant As Guid? = Nothing

#End Region

#Region "Public properties"
    <DataMember>
    Public Property ExamSessionTimeSlot As Guid
        Get
            Return _ExamSessionTimeSlot
        End Get
        Set(value As Guid)
            _ExamSessionTimeSlot = value
        End Set
    End Property

    <DataMember>
    Public Property ExamSession As Guid
        Get
            Return _ExamSession
        End Get
        Set(value As Guid)
            _ExamSession = value
        End Set
    End Property

    <DataMember>
    Public Property SlotTime As DateTime
        Get
            Return _SlotTime
        End Get
        Set(value As DateTime)
            _SlotTime = value
        End Set
    End Property

    <DataMember>
    Public Property AvailableSpaces As Byte
        Get
            Return _AvailableSpaces
        End Get
        Set(value As Byte)
            _AvailableSpaces = value
        End Set
    End Property

    <DataMember>
    Public Property AllocatedSpaces As Byte
        Get
            Return _AllocatedSpaces
        End Get
        Set(value As Byte)
            _AllocatedSpaces = value
        End Set
    End Property

    <DataMember>
    Public Property Duration As Integer
        Get
            Return _Duration
        End Get
        Set(value As Integer)
            _Duration = value
        End Set
    End Property

    <DataMember>
    Public Property ExamSessionApplicant As Guid?
        Get
            Return _ExamSessionApplicant
        End Get
        Set(value As Guid?)
            _ExamSessionApplicant = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Builds the slot table and indexes its ExamSession and ExamSessionApplicant columns. These
    ''' indexes serve lookups of all slots for a session and of the slot held by an applicant. It
    ''' ends with the same tblSyncTables reset as the other two tables.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim _Table As String = "tblExamSessionTimeSlot"

        If UseMasterDatabase = True Then
            _Table &= "Master"
        End If

        Dim _List As New List(Of String)
        Dim _SQL As New StringBuilder

        _SQL.AppendLine("CREATE TABLE " & _Table & "(")
        _SQL.AppendLine("  [ExamSessionTimeSlot] [text]  Not NULL Primary Key, ")
        _SQL.AppendLine("  [ExamSession] [text]  Not NULL, ")
        _SQL.AppendLine("  [SlotTime] [datetime]  Not NULL, ")
        _SQL.AppendLine("  [AvailableSpaces] [tinyint]  Not NULL, ")
        _SQL.AppendLine("  [AllocatedSpaces] [tinyint]  Not NULL, ")
        _SQL.AppendLine("  [Duration] [int]  Not NULL, ")
        _SQL.AppendLine("  [ExamSessionApplicant] [text]  NULL, ")
        _SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ExamSession On " & _Table & " (ExamSession)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ExamSessionApplicant On " & _Table & " (ExamSessionApplicant)")
        _List.Add(_SQL.ToString)

        _List.Add("delete from tblSyncTables where TableName='" & _Table & "'")
        _List.Add("Insert into tblSyncTables values ('" & _Table & "',1)")

        Return _List
    End Function


End Class

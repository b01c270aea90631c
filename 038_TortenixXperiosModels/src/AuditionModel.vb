' Holds one audition record together with its child lists of subjects, genres, exam boards, time
' slots and items, and supplies the SQLite statements that build its local table. Each Add method
' creates a child, stamps it with this record's Audition key and appends it to the matching list,
' so children built that way carry their link back to the parent. The three overrides expose the
' description, table name and key to the RecordCardBaseModel base. GetCreateSQLite is shared and
' returns statements meant to run in list order: the table first, then its indexes, then the
' tblSyncTables registration.
Imports System.ComponentModel
Imports System.Text
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Serializable audition record. The five child lists have no column in tblAudition; each child row
''' links back through its own Audition column.
''' </summary>
Public Class AuditionModel
    Inherits RecordCardBaseModel

    ''' <summary>
    ''' Unique record identifier for the table
    ''' </summary>
    <DataMember>
    Public Property Audition As Guid = Guid.NewGuid

    ''' <summary>
    ''' Complete list of Audition SubjectModels
    ''' </summary>
    <DataMember>
    Public Property AuditionSubjectModels As New List(Of AuditionSubjectModel)

    ''' <summary>
    ''' Complete list of Audition GenreModels
    ''' </summary>
    <DataMember>
    Public Property AuditionGenreModels As New List(Of AuditionGenreModel)

    ''' <summary>
    ''' Complete list of Audition ExamBoardModels
    ''' </summary>
    <DataMember>
    Public Property AuditionExamBoardModels As New List(Of AuditionExamBoardModel)

    ''' <summary>
    ''' Complete list of Audition TimeSlotModels
    ''' </summary>
    <DataMember>
    Public Property AuditionTimeSlotModels As New List(Of AuditionTimeSlotModel)

    ''' <summary>
    ''' Complete list of Audition ItemModels
    ''' </summary>
    <DataMember>
    Public Property AuditionItemModels As New List(Of AuditionItemModel)

    <DataMember>
    Public Property AuditionDsc As String = ""

    <DataMember>
    Public Property AuditionCode As String = ""

    ''' <summary>
    ''' ServiceType, AcademicYear, LedgerCode and VATCode map to NOT NULL text columns, so an unset
    ''' reference is kept as Guid.Empty rather than NULL.
    ''' </summary>
    <DataMember>
    Public Property ServiceType As Guid = System.Guid.Empty

    ''' <summary>
    ''' StartDate, EndDate, OpenDate and CloseDate all default to the local time at construction, so
    ''' a new record starts with the four dates equal until they are set.
    ''' </summary>
    <DataMember>
    Public Property StartDate As Date = Date.Now

    <DataMember>
    Public Property EndDate As Date = Date.Now

    <DataMember>
    Public Property AcademicYear As Guid = System.Guid.Empty

    <DataMember>
    Public Property FullDsc As String = ""

    <DataMember>
    Public Property Audience As String = ""

    ''' <summary>
    ''' ActivitySection and ActivityLevel are nullable to match their NULL columns, so Nothing here
    ''' means no value rather than Guid.Empty.
    ''' </summary>
    <DataMember>
    Public Property ActivitySection As Guid?

    <DataMember>
    Public Property ActivityLevel As Guid?

    <DataMember>
    Public Property MinimumRequirements As String = ""

    <DataMember>
    Public Property Instructions As String = ""

    ''' <summary>
    ''' AgeFrom and AgeTo are Byte, limiting ages to 0 to 255 to fit the tinyint columns; converting
    ''' a larger number into them raises an OverflowException under Visual Basic's default checked
    ''' conversions.
    ''' </summary>
    <DataMember>
    Public Property AgeFrom As Byte = 0

    <DataMember>
    Public Property AgeTo As Byte = 0

    ''' <summary>
    ''' Decimal keeps currency exact and maps to the money column.
    ''' </summary>
    <DataMember>
    Public Property Cost As Decimal = 0.00

    <DataMember>
    Public Property LedgerCode As Guid = System.Guid.Empty

    ''' <summary>
    ''' Defaults to "L", the value of AuditionStatusEnum.Live. The column is nvarchar, so any string
    ''' is accepted, but Live and Pending are the only constants defined.
    ''' </summary>
    <DataMember>
    Public Property AuditionStatus As String = "L"

    <DataMember>
    Public Property VATCode As Guid = System.Guid.Empty

    <DataMember>
    Public Property AdditionalInformationForm As Guid?

    ''' <summary>
    ''' Stores the integer value of EvidenceRequiredEnum (0 for No, 1 for WithApplication) rather
    ''' than the enum type, so it maps to a plain int column.
    ''' </summary>
    <DataMember>
    Public Property EvidenceRequired As Integer = 0

    <DataMember>
    Public Property EvidenceDsc As String = ""

    <DataMember>
    Public Property RequestExperience As Boolean = False

    <DataMember>
    Public Property RequestReason As Boolean = False

    <DataMember>
    Public Property OpenDate As Date = Date.Now

    <DataMember>
    Public Property CloseDate As Date = Date.Now

    ''' <summary>
    ''' Unlike the other dates, CourseStartDate is nullable, matching its NULL column.
    ''' </summary>
    <DataMember>
    Public Property CourseStartDate As Date?

    <DataMember>
    Public Property AuditionResultForm As Guid?

    <DataMember>
    Public Property ImageExists As Boolean = False

    <DataMember>
    Public Property Tags As String = ""

    ''' <summary>
    ''' Archive is inherited from the base model. It is cleared here so every new audition starts
    ''' unarchived, and it is written to the Archive column of the table.
    ''' </summary>
    Public Sub New()
        Archive = False
    End Sub

    ''' <summary>
    ''' The base model uses this as the record's description, so it follows AuditionDsc.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return AuditionDsc
        End Get
    End Property

    ''' <summary>
    ''' Always returns the name without the Master suffix, whichever database GetCreateSQLite
    ''' targeted.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblAudition"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Audition
        End Get
    End Property

    ''' <summary>
    ''' Builds the statements for tblAudition, or for tblAuditionMaster when UseMasterDatabase is
    ''' True. The suffix is applied to the table, index and sync-table names alike. It returns
    ''' twelve statements: one CREATE TABLE, nine CREATE INDEX and a delete/insert pair on
    ''' tblSyncTables.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim _Table As String = "tblAudition"
        If UseMasterDatabase Then _Table &= "Master"

        Dim _List As New List(Of String)

        Dim _SQL As New StringBuilder
        ' Columns mirror the scalar properties. RecordDeleted, ModifiedDateTime and
        ' LastSyncDateTime have no property in this class, and the child lists have no column.
        _SQL.AppendLine("CREATE TABLE " & _Table & "(")
        _SQL.AppendLine("  [Audition] [text]  Not NULL Primary Key, ")
        _SQL.AppendLine("  [AuditionDsc] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [AuditionCode] [nvarchar]  Not NULL, ")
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
        _SQL.AppendLine("  [AgeFrom] [tinyint]  Not NULL, ")
        _SQL.AppendLine("  [AgeTo] [tinyint]  Not NULL, ")
        _SQL.AppendLine("  [Cost] [money]  Not NULL, ")
        _SQL.AppendLine("  [LedgerCode] [text]  Not NULL, ")
        _SQL.AppendLine("  [AuditionStatus] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [VATCode] [text]  Not NULL, ")
        _SQL.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
        _SQL.AppendLine("  [EvidenceRequired] [int]  Not NULL, ")
        _SQL.AppendLine("  [EvidenceDsc] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [RequestExperience] [bit]  Not NULL, ")
        _SQL.AppendLine("  [RequestReason] [bit]  Not NULL, ")
        _SQL.AppendLine("  [OpenDate] [datetime]  Not NULL, ")
        _SQL.AppendLine("  [CloseDate] [datetime]  Not NULL, ")
        _SQL.AppendLine("  [CourseStartDate] [datetime]  NULL, ")
        _SQL.AppendLine("  [AuditionResultForm] [text]  NULL, ")
        _SQL.AppendLine("  [ImageExists] [bit]  Not NULL, ")
        _SQL.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        _SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        _SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        ' Index names are prefixed with the table name. For example, with UseMasterDatabase True
        ' this creates tblAuditionMaster_AcademicYear on tblAuditionMaster, which keeps the index
        ' names distinct between the two tables.
        _SQL.AppendLine("CREATE INDEX " & _Table & "_AcademicYear On " & _Table & " (AcademicYear)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ActivityLevel On " & _Table & " (ActivityLevel)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ActivitySection On " & _Table & " (ActivitySection)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_LedgerCode On " & _Table & " (LedgerCode)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_AdditionalInformationForm On " & _Table & " (AdditionalInformationForm)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_AuditionResultForm On " & _Table & " (AuditionResultForm)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_ServiceType On " & _Table & " (ServiceType)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_VATCode On " & _Table & " (VATCode)")
        _List.Add(_SQL.ToString)

        _SQL = New StringBuilder
        _SQL.AppendLine("CREATE INDEX " & _Table & "_AuditionCode On " & _Table & " (AuditionCode)")
        _List.Add(_SQL.ToString)


        ' Deleting before inserting leaves a single tblSyncTables row for this table, even when
        ' the statements are run again. The insert has no column list, so it must supply every
        ' column of tblSyncTables in order.
        _List.Add("delete from tblSyncTables where TableName='" & _Table & "'")
        _List.Add("Insert into tblSyncTables values ('" & _Table & "',1)")

        Return _List
    End Function

    ''' <summary>
    ''' Each Add method follows the same steps: create the child, copy this record's current
    ''' Audition value into it, append it and return it for the caller to fill. Guid is a value
    ''' type, so a later change to Audition does not reach children that were already added.
    ''' </summary>
    Public Function AddAuditionSubject() As AuditionSubjectModel
        Dim _Result As New AuditionSubjectModel
        _Result.Audition = Me.Audition

        Me.AuditionSubjectModels.Add(_Result)

        Return _Result
    End Function

    Public Function AddAuditionGenre() As AuditionGenreModel
        Dim _Result As New AuditionGenreModel
        _Result.Audition = Me.Audition

        Me.AuditionGenreModels.Add(_Result)

        Return _Result
    End Function

    Public Function AddAuditionExamBoard() As AuditionExamBoardModel
        Dim _Result As New AuditionExamBoardModel
        _Result.Audition = Me.Audition

        Me.AuditionExamBoardModels.Add(_Result)

        Return _Result
    End Function

    Public Function AddAuditionTimeSlot() As AuditionTimeSlotModel
        Dim _Result As New AuditionTimeSlotModel
        _Result.Audition = Me.Audition

        Me.AuditionTimeSlotModels.Add(_Result)

        Return _Result
    End Function

    Public Function AddAuditionItem() As AuditionItemModel
        Dim _Result As New AuditionItemModel
        _Result.Audition = Me.Audition

        Me.AuditionItemModels.Add(_Result)

        Return _Result
    End Function

    ''' <summary>
    ''' The Description attributes supply display text, and the numeric values are what
    ''' EvidenceRequired stores.
    ''' </summary>
    Public Enum EvidenceRequiredEnum
        <Description("Not Required")>
        No = 0
        <Description("With Application")>
        WithApplication = 1
    End Enum

    ''' <summary>
    ''' This is a class of string constants rather than an Enum because AuditionStatus is held as a
    ''' string column.
    ''' </summary>
    Public Class AuditionStatusEnum
        Public Const Live As String = "L"
        Public Const Pending As String = "P"
    End Class

End Class

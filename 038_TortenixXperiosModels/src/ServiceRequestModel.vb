' Holds one service request as a plain data object and supplies the SQLite statements that create
' its local table. The constructor fills every field with a default. Each property reads or writes
' one backing field directly, with no checks, and is marked DataMember so it can be serialized.
' The shared GetCreateSQLite helper returns, in execution order, the table definition, its indexes
' and a registration row in tblSyncTables, for either the normal or the Master table name. The
' Status property carries one of the single-letter codes defined in the nested StatusEnum class.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class ServiceRequestModel
    Inherits ListBaseModel
#Region "Constructor"
    ''' <summary>
    ''' Sets up a new, unsaved request. Each nullable field starts as Nothing and each required
    ''' field gets a concrete value, so the object matches the NULL and Not NULL columns that
    ''' GetCreateSQLite defines.
    ''' </summary>
    Public Sub New()
        ' Each new instance gets its own key at construction. Loaded or deserialized data replaces
        ' it through the ServiceRequest property.
        _ServiceRequest = Guid.NewGuid
        _ContactCategory = 0
        ' Assigning Nothing to a Nullable(Of Guid) leaves HasValue False, which maps to the
        ' nullable VenueID column.
        _VenueID = Nothing
        ' Guid.Empty is the placeholder for reference fields whose columns are Not NULL, because a
        ' plain Guid cannot hold Nothing.
        _Debtor = Guid.Empty
        _Booker = Guid.Empty
        _ServiceType = Guid.Empty
        _AcademicYear = Guid.Empty
        ' DateTime.Now gives local time, not UTC, so the stored request date depends on the
        ' machine's time zone.
        _RequestDate = DateTime.Now
        ' New requests start in the Basket state, code "B".
        _Status = ServiceRequestModel.StatusEnum.Basket
        _ProspectusItem = Nothing
        _ResourceGroup = Nothing
        _ResourceID = Nothing
        _ActivityRate = Guid.Empty
        _FromDate = Nothing
        _Quantity = 0
        _Duration = 0
        ' All six term flags start False, matching their Not NULL bit columns.
        _TermRequired1 = False
        _TermRequired2 = False
        _TermRequired3 = False
        _TermRequired4 = False
        _TermRequired5 = False
        _TermRequired6 = False
        _DateApprovedByTeacher = Nothing
        _DateProcessed = Nothing
        ' Notes starts as a non-null string because its column is declared Not NULL.
        _Notes = ""

    End Sub

#End Region

#Region "Data Members"
    ''' <summary>
    ''' The backing fields match the table columns one to one, in the same order, from
    ''' ServiceRequest through Notes.
    ''' </summary>
    Private _ServiceRequest As Guid
    Private _ContactCategory As Integer
    Private _VenueID As System.Nullable(Of Guid)
    Private _Debtor As Guid
    Private _Booker As Guid
    Private _ServiceType As Guid
    Private _AcademicYear As Guid
    Private _RequestDate As DateTime
    ''' <summary>
    ''' Holds one of the StatusEnum codes as text rather than an enum value, so it is stored
    ''' directly in the nvarchar Status column.
    ''' </summary>
    Private _Status As String
    ''' <summary>
    ''' The four Nullable(Of ...) fields before and after this one map to the columns that
    ''' GetCreateSQLite declares NULL.
    ''' </summary>
    Private _ProspectusItem As System.Nullable(Of Guid)
    Private _ResourceGroup As System.Nullable(Of Guid)
    Private _ResourceID As System.Nullable(Of Guid)
    Private _ActivityRate As Guid
    Private _FromDate As System.Nullable(Of DateTime)
    Private _Quantity As Integer
    Private _Duration As Integer
    Private _TermRequired1 As Boolean
    Private _TermRequired2 As Boolean
    Private _TermRequired3 As Boolean
    Private _TermRequired4 As Boolean
    Private _TermRequired5 As Boolean
    Private _TermRequired6 As Boolean
    Private _DateApprovedByTeacher As System.Nullable(Of DateTime)
    Private _DateProcessed As System.Nullable(Of DateTime)
    Private _Notes As String
#End Region

#Region "Properties"
    <DataMember>
    Public Property ServiceRequest As Guid
        Set(value As Guid)
            _ServiceRequest = value
        End Set
        Get
            Return _ServiceRequest
        End Get
    End Property
    <DataMember>
    Public Property ContactCategory As Integer
        Set(value As Integer)
            _ContactCategory = value
        End Set
        Get
            Return _ContactCategory
        End Get
    End Property
    <DataMember>
    Public Property VenueID As System.Nullable(Of Guid)
        Set(value As System.Nullable(Of Guid))
            _VenueID = value
        End Set
        Get
            Return _VenueID
        End Get
    End Property
    <DataMember>
    Public Property Debtor As Guid
        Set(value As Guid)
            _Debtor = value
        End Set
        Get
            Return _Debtor
        End Get
    End Property
    <DataMember>
    Public Property Booker As Guid
        Set(value As Guid)
            _Booker = value
        End Set
        Get
            Return _Booker
        End Get
    End Property
    <DataMember>
    Public Property ServiceType As Guid
        Set(value As Guid)
            _ServiceType = value
        End Set
        Get
            Return _ServiceType
        End Get
    End Property
    <DataMember>
    Public Property AcademicYear As Guid
        Set(value As Guid)
            _AcademicYear = value
        End Set
        Get
            Return _AcademicYear
        End Get
    End Property
    <DataMember>
    Public Property RequestDate As DateTime
        Set(value As DateTime)
            _RequestDate = value
        End Set
        Get
            Return _RequestDate
        End Get
    End Property
    <DataMember>
    Public Property Status As String
        Set(value As String)
            _Status = value
        End Set
        Get
            Return _Status
        End Get
    End Property
    <DataMember>
    Public Property ProspectusItem As System.Nullable(Of Guid)
        Set(value As System.Nullable(Of Guid))
            _ProspectusItem = value
        End Set
        Get
            Return _ProspectusItem
        End Get
    End Property
    <DataMember>
    Public Property ResourceGroup As System.Nullable(Of Guid)
        Set(value As System.Nullable(Of Guid))
            _ResourceGroup = value
        End Set
        Get
            Return _ResourceGroup
        End Get
    End Property
    <DataMember>
    Public Property ResourceID As System.Nullable(Of Guid)
        Set(value As System.Nullable(Of Guid))
            _ResourceID = value
        End Set
        Get
            Return _ResourceID
        End Get
    End Property
    <DataMember>
    Public Property ActivityRate As Guid
        Set(value As Guid)
            _ActivityRate = value
        End Set
        Get
            Return _ActivityRate
        End Get
    End Property
    <DataMember>
    Public Property FromDate As System.Nullable(Of DateTime)
        Set(value As System.Nullable(Of DateTime))
            _FromDate = value
        End Set
        Get
            Return _FromDate
        End Get
    End Property
    <DataMember>
    Public Property Quantity As Integer
        Set(value As Integer)
            _Quantity = value
        End Set
        Get
            Return _Quantity
        End Get
    End Property
    <DataMember>
    Public Property Duration As Integer
        Set(value As Integer)
            _Duration = value
        End Set
        Get
            Return _Duration
        End Get
    End Property
    <DataMember>
    Public Property TermRequired1 As Boolean
        Set(value As Boolean)
            _TermRequired1 = value
        End Set
        Get
            Return _TermRequired1
        End Get
    End Property
    <DataMember>
    Public Property TermRequired2 As Boolean
        Set(value As Boolean)
            _TermRequired2 = value
        End Set
        Get
            Return _TermRequired2
        End Get
    End Property
    <DataMember>
    Public Property TermRequired3 As Boolean
        Set(value As Boolean)
            _TermRequired3 = value
        End Set
        Get
            Return _TermRequired3
        End Get
    End Property
    <DataMember>
    Public Property TermRequired4 As Boolean
        Set(value As Boolean)
            _TermRequired4 = value
        End Set
        Get
            Return _TermRequired4
        End Get
    End Property
    <DataMember>
    Public Property TermRequired5 As Boolean
        Set(value As Boolean)
            _TermRequired5 = value
        End Set
        Get
            Return _TermRequired5
        End Get
    End Property
    <DataMember>
    Public Property TermRequired6 As Boolean
        Set(value As Boolean)
            _TermRequired6 = value
        End Set
        Get
            Return _TermRequired6
        End Get
    End Property
    <DataMember>
    Public Property DateApprovedByTeacher As System.Nullable(Of DateTime)
        Set(value As System.Nullable(Of DateTime))
            _DateApprovedByTeacher = value
        End Set
        Get
            Return _DateApprovedByTeacher
        End Get
    End Property
    <DataMember>
    Public Property DateProcessed As System.Nullable(Of DateTime)
        Set(value As System.Nullable(Of DateTime))
            _DateProcessed = value
        End Set
        Get
            Return _DateProcessed
        End Get
    End Property
    <DataMember>
    Public Property Notes As String
        Set(value As String)
            _Notes = value
        End Set
        Get
            Return _Notes
        End Get
    End Property

#End Region

#Region "Helper Shared Methods"
    ''' <summary>
    ''' Builds the statements as separate strings so the caller can run them one at a time, in list
    ''' order: the table first, then the eight indexes that depend on it, then the sync
    ''' registration. For example, with UseMasterDatabase True the list holds 11 entries, starting
    ''' with "CREATE TABLE tblServiceRequestMaster(" and then "CREATE INDEX
    ''' tblServiceRequestMaster_AcademicYear On tblServiceRequestMaster (AcademicYear)".
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim strTableName As String
        strTableName = "tblServiceRequest"
        ' The suffix gives the master copy its own table, index names and sync row, so both
        ' variants can exist side by side.
        If UseMasterDatabase Then
            strTableName &= "Master"
        End If
        Dim lst As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("CREATE TABLE " & strTableName & "(")
        ' Guid values are kept in text columns. ServiceRequest is the primary key, so two rows
        ' cannot share the key created in the constructor.
        sb.AppendLine("  [ServiceRequest] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [ContactCategory] [int]  Not NULL, ")
        sb.AppendLine("  [VenueID] [text]  NULL, ")
        sb.AppendLine("  [Debtor] [text]  Not NULL, ")
        sb.AppendLine("  [Booker] [text]  Not NULL, ")
        sb.AppendLine("  [ServiceType] [text]  Not NULL, ")
        sb.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        ' SQLite accepts bracketed type names such as datetime, nvarchar and bit and applies its
        ' own type affinity to them, so these names are not strict types.
        sb.AppendLine("  [RequestDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ProspectusItem] [text]  NULL, ")
        sb.AppendLine("  [ResourceGroup] [text]  NULL, ")
        sb.AppendLine("  [ResourceID] [text]  NULL, ")
        sb.AppendLine("  [ActivityRate] [text]  Not NULL, ")
        sb.AppendLine("  [FromDate] [datetime]  NULL, ")
        sb.AppendLine("  [Quantity] [int]  Not NULL, ")
        sb.AppendLine("  [Duration] [int]  Not NULL, ")
        sb.AppendLine("  [TermRequired1] [bit]  Not NULL, ")
        sb.AppendLine("  [TermRequired2] [bit]  Not NULL, ")
        sb.AppendLine("  [TermRequired3] [bit]  Not NULL, ")
        sb.AppendLine("  [TermRequired4] [bit]  Not NULL, ")
        sb.AppendLine("  [TermRequired5] [bit]  Not NULL, ")
        sb.AppendLine("  [TermRequired6] [bit]  Not NULL, ")
        sb.AppendLine("  [DateApprovedByTeacher] [datetime]  NULL, ")
        sb.AppendLine("  [DateProcessed] [datetime]  NULL, ")
        sb.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        ' These three columns have no property in this class. The table therefore carries deletion
        ' and timestamp data beyond what the model's own fields hold.
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lst.Add(sb.ToString)
        ' A fresh StringBuilder for each index keeps exactly one statement in each list entry.
        ' AppendLine leaves a trailing newline on every statement.
        sb = New System.Text.StringBuilder
        ' Index names repeat the table name, so the normal and Master tables get distinct index
        ' names, for example tblServiceRequest_AcademicYear and
        ' tblServiceRequestMaster_AcademicYear.
        sb.AppendLine("CREATE INDEX " & strTableName & "_AcademicYear On " & strTableName & " (AcademicYear)")
        lst.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & strTableName & "_ActivityRate On " & strTableName & " (ActivityRate)")
        lst.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & strTableName & "_Booker On " & strTableName & " (Booker)")
        lst.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & strTableName & "_Debtor On " & strTableName & " (Debtor)")
        lst.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & strTableName & "_ProspectusItem On " & strTableName & " (ProspectusItem)")
        lst.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & strTableName & "_ResourceID On " & strTableName & " (ResourceID)")
        lst.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & strTableName & "_ResourceGroup On " & strTableName & " (ResourceGroup)")
        lst.Add(sb.ToString)
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & strTableName & "_ServiceType On " & strTableName & " (ServiceType)")
        lst.Add(sb.ToString)
        ' Deleting before inserting means a rerun leaves exactly one tblSyncTables row for this
        ' table name instead of adding a duplicate.
        lst.Add("delete from tblSyncTables where TableName='" & strTableName & "'")
        ' The insert lists no column names, so it depends on tblSyncTables having exactly two
        ' columns in this order: the name, then the number.
        lst.Add("Insert into tblSyncTables values ('" & strTableName & "',4)")
        Return lst
    End Function
#End Region

#Region "Enums"
    ''' <summary>
    ''' A class of string constants, rather than an Enum, lets these seven codes be compared and
    ''' assigned directly against the String Status property and column.
    ''' </summary>
    Public Class StatusEnum
        Public Const Waiting As String = "W"
        Public Const InReview As String = "I"
        Public Const Cancelled As String = "C"
        ''' <summary>
        ''' Basket is the default status that the constructor assigns.
        ''' </summary>
        Public Const Basket As String = "B"
        Public Const RequiresApproval As String = "R"
        Public Const DeclinedByTeacher As String = "D"
        Public Const Processed As String = "P"
    End Class
#End Region

End Class

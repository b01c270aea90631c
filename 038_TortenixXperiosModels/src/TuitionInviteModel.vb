' TuitionInviteModel describes one tuition invitation as a flat, serializable record and supplies
' the SQLite schema that stores it. Instance state lives only in the private fields, each read and
' written unchanged through a DataMember property. Non-nullable Guid, String, Decimal, Boolean and
' Date fields map to Not NULL columns, and the Guid? and Date? fields map to NULL ones.
' GetCreateSQLite is shared and needs no instance: it returns statements in the order they must
' run, first the table, then its indexes, then the rows that register the table in tblSyncTables.
' Its column names match the property names, and three bookkeeping columns exist only in the
' table.
Imports Tortenix.Xperios.Core

Public Class TuitionInviteModel
    Inherits Core.ListBaseModel

    ''' <summary>
    ''' Each new instance gets a fresh random Guid, so a record built in memory already has a key
    ''' before it is saved; the key is stored in the Not NULL primary key text column.
    ''' </summary>
    Private _TuitionInvite As Guid = Guid.NewGuid   ' (Primary Key)
    ''' <summary>
    ''' Guid? fields default to Nothing and map to nullable text columns, so an unset reference is
    ''' stored as NULL.
    ''' </summary>
    Private _PupilID As Guid? = Nothing
    ''' <summary>
    ''' String fields start as empty strings rather than Nothing, matching their Not NULL nvarchar
    ''' columns.
    ''' </summary>
    Private _PupilFirstName As String = ""
    Private _Debtor As Guid? = Nothing
    Private _DebtorTitle As String = ""
    Private _DebtorFirstName As String = ""
    Private _DebtorLastName As String = ""
    Private _DebtorEmail As String = ""
    ''' <summary>
    ''' ActivityPlanYear and TuitionActivityRate are the only Guid fields other than the key that
    ''' are not nullable; both map to Not NULL, indexed columns.
    ''' </summary>
    Private _ActivityPlanYear As Guid = Guid.Empty
    Private _Subject As Guid? = Nothing
    Private _TuitionActivityRate As Guid = Guid.Empty
    Private _TuitionRemission As Guid? = Nothing
    Private _TuitionSubsidy As Guid? = Nothing
    ''' <summary>
    ''' The description string and the Decimal value are stored in separate columns, the Decimal as
    ''' [money]; the Hire group below repeats the same pairing.
    ''' </summary>
    Private _TuitionDiscountDsc As String = ""
    Private _TuitionDiscount As Decimal = 0
    ''' <summary>
    ''' HireAvailable starts False and every hire field after it starts as Nothing, empty or zero,
    ''' so a new invite carries no hire data until a caller fills it.
    ''' </summary>
    Private _HireAvailable As Boolean = False
    Private _ResourceGroup As Guid? = Nothing
    Private _HireActivityRate As Guid? = Nothing
    Private _HireRemission As Guid? = Nothing
    Private _HireSubsidy As Guid? = Nothing
    Private _HireDiscountDsc As String = ""
    Private _HireDiscount As Decimal = 0
    ''' <summary>
    ''' Defaults to StatusEnum.Accepted, not Invited, so a new instance counts as accepted unless
    ''' Status is assigned.
    ''' </summary>
    Private _Status As String = "A"
    ''' <summary>
    ''' Read from the local clock when the instance is constructed, not when the record is saved.
    ''' </summary>
    Private _InviteDate As Date = Date.Now
    ''' <summary>
    ''' NotificationDate and ProcessedDate stay Nothing until set and map to NULL datetime columns,
    ''' while the InviteDate column is Not NULL.
    ''' </summary>
    Private _NotificationDate As Date? = Nothing
    Private _ProcessedDate As Date? = Nothing
    Private _TuitionApplicant As Guid? = Nothing
    ''' <summary>
    ''' Tags is kept as one opaque string; nothing here splits or checks it.
    ''' </summary>
    Private _Tags As String = ""

    ''' <summary>
    ''' Every property below follows this pattern: DataMember exposes it to the data contract
    ''' serializer, and the accessors pass values through with no validation, so any range or status
    ''' check has to happen in the caller.
    ''' </summary>
    <Runtime.Serialization.DataMember()> _
    Public Property TuitionInvite() As Guid
        Get
            Return _TuitionInvite
        End Get
        Set(value As Guid)
            _TuitionInvite = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PupilID() As Guid?
        Get
            Return _PupilID
        End Get
        Set(value As Guid?)
            _PupilID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property PupilFirstName() As String
        Get
            Return _PupilFirstName
        End Get
        Set(value As String)
            _PupilFirstName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Debtor() As Guid?
        Get
            Return _Debtor
        End Get
        Set(value As Guid?)
            _Debtor = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property DebtorTitle() As String
        Get
            Return _DebtorTitle
        End Get
        Set(value As String)
            _DebtorTitle = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property DebtorFirstName() As String
        Get
            Return _DebtorFirstName
        End Get
        Set(value As String)
            _DebtorFirstName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property DebtorLastName() As String
        Get
            Return _DebtorLastName
        End Get
        Set(value As String)
            _DebtorLastName = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property DebtorEmail() As String
        Get
            Return _DebtorEmail
        End Get
        Set(value As String)
            _DebtorEmail = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property ActivityPlanYear() As Guid
        Get
            Return _ActivityPlanYear
        End Get
        Set(value As Guid)
            _ActivityPlanYear = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Subject() As Guid?
        Get
            Return _Subject
        End Get
        Set(value As Guid?)
            _Subject = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property TuitionActivityRate() As Guid
        Get
            Return _TuitionActivityRate
        End Get
        Set(value As Guid)
            _TuitionActivityRate = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property TuitionRemission() As Guid?
        Get
            Return _TuitionRemission
        End Get
        Set(value As Guid?)
            _TuitionRemission = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property TuitionSubsidy() As Guid?
        Get
            Return _TuitionSubsidy
        End Get
        Set(value As Guid?)
            _TuitionSubsidy = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property TuitionDiscountDsc() As String
        Get
            Return _TuitionDiscountDsc
        End Get
        Set(value As String)
            _TuitionDiscountDsc = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property TuitionDiscount() As Decimal
        Get
            Return _TuitionDiscount
        End Get
        Set(value As Decimal)
            _TuitionDiscount = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property HireAvailable() As Boolean
        Get
            Return _HireAvailable
        End Get
        Set(value As Boolean)
            _HireAvailable = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property ResourceGroup() As Guid?
        Get
            Return _ResourceGroup
        End Get
        Set(value As Guid?)
            _ResourceGroup = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property HireActivityRate() As Guid?
        Get
            Return _HireActivityRate
        End Get
        Set(value As Guid?)
            _HireActivityRate = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property HireRemission() As Guid?
        Get
            Return _HireRemission
        End Get
        Set(value As Guid?)
            _HireRemission = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property HireSubsidy() As Guid?
        Get
            Return _HireSubsidy
        End Get
        Set(value As Guid?)
            _HireSubsidy = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property HireDiscountDsc() As String
        Get
            Return _HireDiscountDsc
        End Get
        Set(value As String)
            _HireDiscountDsc = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property HireDiscount() As Decimal
        Get
            Return _HireDiscount
        End Get
        Set(value As Decimal)
            _HireDiscount = value
        End Set
    End Property

    ''' <summary>
    ''' A = Accepted,
    ''' I = Invited,
    ''' R = Rejected
    ''' </summary>
    <Runtime.Serialization.DataMember()> _
    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(value As String)
            _Status = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property InviteDate() As Date
        Get
            Return _InviteDate
        End Get
        Set(value As Date)
            _InviteDate = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property NotificationDate() As Date?
        Get
            Return _NotificationDate
        End Get
        Set(value As Date?)
            _NotificationDate = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property ProcessedDate() As Date?
        Get
            Return _ProcessedDate
        End Get
        Set(value As Date?)
            _ProcessedDate = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property TuitionApplicant() As Guid?
        Get
            Return _TuitionApplicant
        End Get
        Set(value As Guid?)
            _TuitionApplicant = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()> _
    Public Property Tags() As String
        Get
            Return _Tags
        End Get
        Set(value As String)
            _Tags = value
        End Set
    End Property

    ''' <summary>
    ''' Constants for the single-letter codes stored in Status; compare Status against these rather
    ''' than against literal letters.
    ''' </summary>
    Public Class StatusEnum
        Public Const Accepted = "A"
        Public Const Invited = "I"
        Public Const Rejected = "R"
    End Class
    ''' <summary>
    ''' Returns the SQLite statements that create the invite table, its indexes and its sync
    ''' registration, without running them. The caller must run them in list order, because each
    ''' index refers to the table that the first entry creates. UseMasterDatabase changes only the
    ''' table name, and every statement reuses that name.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblTuitionInvite"
        ' Example: True gives tblTuitionInviteMaster, so the index names become
        ' tblTuitionInviteMaster_Debtor and so on; False keeps tblTuitionInvite.
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' The finished list holds 15 entries: one CREATE TABLE, twelve CREATE INDEX and two
        ' tblSyncTables statements.
        Dim ReturnValue As New List(Of String)
        Dim Create As New System.Text.StringBuilder

        ' SQLite applies type affinity, not strict types. [text] and [nvarchar] (which contains
        ' CHAR) get TEXT affinity. [money], [bit], [boolean] and [datetime] match no affinity
        ' keyword, so they get NUMERIC affinity.
        Create.AppendLine("CREATE TABLE " & TableName & "(")
        Create.AppendLine("  [TuitionInvite] [text]  Not NULL Primary Key, ")
        Create.AppendLine("  [PupilID] [text]  NULL, ")
        Create.AppendLine("  [PupilFirstName] [nvarchar]  Not NULL, ")
        Create.AppendLine("  [Debtor] [text]  NULL, ")
        Create.AppendLine("  [DebtorTitle] [nvarchar]  Not NULL, ")
        Create.AppendLine("  [DebtorFirstName] [nvarchar]  Not NULL, ")
        Create.AppendLine("  [DebtorLastName] [nvarchar]  Not NULL, ")
        Create.AppendLine("  [DebtorEmail] [nvarchar]  Not NULL, ")
        Create.AppendLine("  [ActivityPlanYear] [text]  Not NULL, ")
        Create.AppendLine("  [Subject] [text]  NULL, ")
        Create.AppendLine("  [TuitionActivityRate] [text]  Not NULL, ")
        Create.AppendLine("  [TuitionRemission] [text]  NULL, ")
        Create.AppendLine("  [TuitionSubsidy] [text]  NULL, ")
        Create.AppendLine("  [TuitionDiscountDsc] [nvarchar]  Not NULL, ")
        Create.AppendLine("  [TuitionDiscount] [money]  Not NULL, ")
        Create.AppendLine("  [HireAvailable] [bit]  Not NULL, ")
        Create.AppendLine("  [ResourceGroup] [text]  NULL, ")
        Create.AppendLine("  [HireActivityRate] [text]  NULL, ")
        Create.AppendLine("  [HireRemission] [text]  NULL, ")
        Create.AppendLine("  [HireSubsidy] [text]  NULL, ")
        Create.AppendLine("  [HireDiscountDsc] [nvarchar]  Not NULL, ")
        Create.AppendLine("  [HireDiscount] [money]  Not NULL, ")
        Create.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        Create.AppendLine("  [InviteDate] [datetime]  Not NULL, ")
        Create.AppendLine("  [NotificationDate] [datetime]  NULL, ")
        Create.AppendLine("  [ProcessedDate] [datetime]  NULL, ")
        Create.AppendLine("  [TuitionApplicant] [text]  NULL, ")
        Create.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        ' RecordDeleted, ModifiedDateTime and LastSyncDateTime have no matching property on this
        ' model. RecordDeleted is Not NULL and has no default, so whatever inserts rows must
        ' supply it.
        Create.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        Create.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ' The closing parenthesis sits on the last column line; adding a column means moving it
        ' there and putting a comma on the line before.
        Create.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnValue.Add(Create.ToString)

        ' A new StringBuilder per statement keeps each list entry to one statement; reusing the
        ' old builder would append the index DDL to the table DDL.
        Create = New System.Text.StringBuilder
        ' Index names are prefixed with the table name because SQLite index names must be unique
        ' across a database, so the master and non-master tables can each have their own indexes.
        Create.AppendLine("CREATE INDEX " & TableName & "_ActivityPlanYear On " & TableName & " (ActivityPlanYear)")
        ReturnValue.Add(Create.ToString)


        ' Across these twelve statements, every Guid column except the primary key gets exactly
        ' one single-column index.
        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_TuitionActivityRate On " & TableName & " (TuitionActivityRate)")
        ReturnValue.Add(Create.ToString)

        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_HireActivityRate On " & TableName & " (HireActivityRate)")
        ReturnValue.Add(Create.ToString)

        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        ReturnValue.Add(Create.ToString)

        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
        ReturnValue.Add(Create.ToString)

        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_TuitionRemission On " & TableName & " (TuitionRemission)")
        ReturnValue.Add(Create.ToString)

        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_HireRemission On " & TableName & " (HireRemission)")
        ReturnValue.Add(Create.ToString)

        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_ResourceGroup On " & TableName & " (ResourceGroup)")
        ReturnValue.Add(Create.ToString)

        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_Subject On " & TableName & " (Subject)")
        ReturnValue.Add(Create.ToString)

        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_TuitionSubsidy On " & TableName & " (TuitionSubsidy)")
        ReturnValue.Add(Create.ToString)

        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_HireSubsidy On " & TableName & " (HireSubsidy)")
        ReturnValue.Add(Create.ToString)

        Create = New System.Text.StringBuilder
        Create.AppendLine("CREATE INDEX " & TableName & "_TuitionApplicant On " & TableName & " (TuitionApplicant)")
        ReturnValue.Add(Create.ToString)


        ' Deleting the registration before inserting it keeps one tblSyncTables row per table name
        ' if these statements run more than once. The insert gives no column list, so it depends
        ' on tblSyncTables having exactly two columns in that order.
        ReturnValue.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnValue.Add("Insert into tblSyncTables values ('" & TableName & "',3)")

        ' The CREATE statements have no IF NOT EXISTS, so running the list against a database that
        ' already has the table fails at the first entry.
        Return ReturnValue
    End Function
End Class

' Holds one tuition application as a serializable record and produces the SQLite statements that
' create its local table. The constructor gives each new instance a fresh TuitionApplicant key and
' fills every other field declared here with an empty string, False, zero or Nothing, so no string
' property starts as Nothing. GetCreateSQLite is shared and needs no instance. It returns the
' CREATE TABLE statement first, then the indexes, then two statements that reset this table's row
' in tblSyncTables; every index names the table, so the table statement has to run first. Two
' read-only properties at the end derive keys from TuitionApplicant and TransferedFrom.
Imports System.Text

''' <summary>
''' Business Model Class for the tblTuitionApplicant table
''' </summary>
Public Class TuitionApplicantModel
    Inherits PupilActivityModel


    ''' <summary>
    ''' Primary key of the record. The constructor sets it to a new Guid, and both ApplicationID and
    ''' OriginalApplicationFK read it.
    ''' </summary>
    Private _TuitionApplicant As Guid
    Private _VenueContactID As Guid
    ''' <summary>
    ''' Nullable keys such as this one line up by name with NULL-allowed text columns in
    ''' GetCreateSQLite, while the non-nullable Guids VenueContactID and Activity line up with Not
    ''' NULL columns.
    ''' </summary>
    Private _ProspectusItem As Guid?
    Private _HireRequired As Boolean
    Private _CurrentLevel As String
    Private _Activity As Guid
    ''' <summary>
    ''' Holds a one-character plan-type code. Nothing here checks it against ActivityPlanTypeEnum,
    ''' though the constructor's "C" equals ClassroomLesson.
    ''' </summary>
    Private _ActivityPlanType As String
    Private _Narrative As String
    Private _Notes As String
    Private _OfferDetails As String
    Private _RejectionDetails As String
    ''' <summary>
    ''' HireID and HireRequired are independent fields: setting one does not change the other.
    ''' </summary>
    Private _HireID As Guid?
    Private _AcademicYear As Guid?
    ''' <summary>
    ''' When this has a value, OriginalApplicationFK returns it instead of this record's own key.
    ''' </summary>
    Private _TransferedFrom As Guid?
    Private _PupilFirstName As String
    Private _PupilLastName As String
    Private _PupilSchoolYear As String
    Private _PupilSchoolClass As String
    ''' <summary>
    ''' Nothing here corresponds to a NULL in the PupilDOB datetime column rather than to any
    ''' default date.
    ''' </summary>
    Private _PupilDOB As Date?
    Private _Gender As Guid?
    Private _ParentGuardianEmail As String
    Private _LastConnectionRequest As Date?
    ''' <summary>
    ''' A Byte holds 0 to 255, the same range as the tinyint ConnectionRequestCnt column.
    ''' </summary>
    Private _ConnectionRequestCnt As Byte
    Private _AcceptedDate As Date?
    Private _ProgressedFrom As Guid?
    Private _ProgressedNotification As Date?

    ''' <summary>
    ''' Status codes are String constants, not an Enum, so each one can be compared with or stored
    ''' directly as the one-character value of the Status column that GetCreateSQLite defines and
    ''' indexes. All thirteen letters are distinct, but they do not follow the names alphabetically:
    ''' Considering is "L" and Progressing is "Z".
    ''' </summary>
    Public Class StatusEnum
        Public Const Active As String = "A"
        Public Const Cancelled As String = "C"
        Public Const OfferDeclined As String = "D"
        Public Const Evaluating As String = "E"
        Public Const Considering As String = "L"
        Public Const ModificationRequested As String = "M"
        Public Const OfferPlaced As String = "O"
        Public Const QueuedToSchedule As String = "Q"
        Public Const RequestedCancellation As String = "R"
        Public Const TeacherAccepted As String = "T"
        Public Const ValidationRequired As String = "V"
        Public Const Waiting As String = "W"
        Public Const Progressing As String = "Z"
    End Class
    ''' <summary>
    ''' Plan-type codes in the same one-character string style, for the ActivityPlanType property.
    ''' </summary>
    Public Class ActivityPlanTypeEnum
        Public Const ClassroomLesson As String = "C"
        Public Const GroupLesson As String = "G"
        Public Const IndividualLesson As String = "I"
        Public Const SharedLesson As String = "S"
        Public Const Undefined As String = "U"
    End Class

    ''' <summary>
    ''' DataMember marks each public property for data-contract serialization; the private fields
    ''' behind them carry no attribute.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property TuitionApplicant As Guid
        Get
            Return _TuitionApplicant
        End Get
        Set(value As Guid)
            _TuitionApplicant = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property VenueContactID As Guid
        Get
            Return _VenueContactID
        End Get
        Set(value As Guid)
            _VenueContactID = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property ProspectusItem As Guid?
        Get
            Return _ProspectusItem
        End Get
        Set(value As Guid?)
            _ProspectusItem = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property HireRequired As Boolean
        Get
            Return _HireRequired
        End Get
        Set(value As Boolean)
            _HireRequired = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property CurrentLevel As String
        Get
            Return _CurrentLevel
        End Get
        Set(value As String)
            _CurrentLevel = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Activity As Guid
        Get
            Return _Activity
        End Get
        Set(value As Guid)
            _Activity = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityPlanType As String
        Get
            Return _ActivityPlanType
        End Get
        Set(value As String)
            _ActivityPlanType = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Narrative As String
        Get
            Return _Narrative
        End Get
        Set(value As String)
            _Narrative = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Notes As String
        Get
            Return _Notes
        End Get
        Set(value As String)
            _Notes = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property OfferDetails As String
        Get
            Return _OfferDetails
        End Get
        Set(value As String)
            _OfferDetails = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property RejectionDetails As String
        Get
            Return _RejectionDetails
        End Get
        Set(value As String)
            _RejectionDetails = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property HireID As Guid?
        Get
            Return _HireID
        End Get
        Set(value As Guid?)
            _HireID = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property AcademicYear As Guid?
        Get
            Return _AcademicYear
        End Get
        Set(value As Guid?)
            _AcademicYear = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property TransferedFrom As Guid?
        Get
            Return _TransferedFrom
        End Get
        Set(value As Guid?)
            _TransferedFrom = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property PupilFirstName As String
        Get
            Return _PupilFirstName
        End Get
        Set(value As String)
            _PupilFirstName = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property PupilLastName As String
        Get
            Return _PupilLastName
        End Get
        Set(value As String)
            _PupilLastName = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property PupilSchoolYear As String
        Get
            Return _PupilSchoolYear
        End Get
        Set(value As String)
            _PupilSchoolYear = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property PupilSchoolClass As String
        Get
            Return _PupilSchoolClass
        End Get
        Set(value As String)
            _PupilSchoolClass = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property PupilDOB As Date?
        Get
            Return _PupilDOB
        End Get
        Set(value As Date?)
            _PupilDOB = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Gender As Guid?
        Get
            Return _Gender
        End Get
        Set(value As Guid?)
            _Gender = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property ParentGuardianEmail As String
        Get
            Return _ParentGuardianEmail
        End Get
        Set(value As String)
            _ParentGuardianEmail = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property LastConnectionRequest As Date?
        Get
            Return _LastConnectionRequest
        End Get
        Set(value As Date?)
            _LastConnectionRequest = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property ConnectionRequestCnt As Byte
        Get
            Return _ConnectionRequestCnt
        End Get
        Set(value As Byte)
            _ConnectionRequestCnt = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property AcceptedDate As Date?
        Get
            Return _AcceptedDate
        End Get
        Set(value As Date?)
            _AcceptedDate = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property ProgressedFrom As Guid?
        Get
            Return _ProgressedFrom
        End Get
        Set(value As Guid?)
            _ProgressedFrom = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property ProgressedNotification As Date?
        Get
            Return _ProgressedNotification
        End Get
        Set(value As Date?)
            _ProgressedNotification = value
        End Set
    End Property


    ''' <summary>
    ''' Sub New implicitly calls the base class's parameterless constructor before these
    ''' assignments. Every call produces a different TuitionApplicant, so code that fills the model
    ''' from a stored row must assign the key afterwards or the instance keeps a new key.
    ''' </summary>
    Sub New()

        TuitionApplicant = Guid.NewGuid

        ' Strings start as "" and nullable values as Nothing, so a new instance already satisfies
        ' the Not NULL nvarchar columns such as Narrative and Notes and leaves the NULL-allowed
        ' columns empty.
        VenueContactID = Guid.Empty
        ProspectusItem = Nothing
        ' Assigning 0 to a Boolean converts it to False.
        HireRequired = 0
        CurrentLevel = ""
        Activity = Guid.Empty
        ActivityPlanType = "C"
        Narrative = ""
        Notes = ""
        OfferDetails = ""
        RejectionDetails = ""
        HireID = Nothing
        AcademicYear = Nothing
        TransferedFrom = Nothing
        PupilFirstName = ""
        PupilLastName = ""
        PupilSchoolYear = ""
        PupilSchoolClass = ""
        PupilDOB = Nothing
        Gender = Nothing
        ParentGuardianEmail = ""
        LastConnectionRequest = Nothing
        ConnectionRequestCnt = 0
        AcceptedDate = Nothing
        ProgressedFrom = Nothing
        ProgressedNotification = Nothing
    End Sub

    ''' <summary>
    ''' Shared, so callers invoke it on the type. When UseMasterDatabase is True, "Master" is
    ''' appended, e.g. "tblTuitionApplicantMaster", and every index name and both tblSyncTables
    ''' statements use that suffixed name.
    ''' </summary>
    Overloads Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblTuitionApplicant"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' Each element added to Lines is one complete SQL statement with no terminating semicolon.
        Dim Lines As New List(Of String)

        Dim sb As New StringBuilder()
        ' The column list includes many columns with no property in this class, such as PupilID,
        ' Booker and Status. Guid keys go into [text] columns.
        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TuitionApplicant] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [PupilID] [text]  NULL, ")
        sb.AppendLine("  [Booker] [text]  NULL, ")
        ' ServiceType, ApplicationDateTime, ApplicationRef and Status are Not NULL, so any insert
        ' into this table has to supply them even though this class declares no properties for
        ' them.
        sb.AppendLine("  [ServiceType] [text]  Not NULL, ")
        sb.AppendLine("  [VenueContactID] [text]  Not NULL, ")
        sb.AppendLine("  [Debtor] [text]  NULL, ")
        sb.AppendLine("  [ProspectusItem] [text]  NULL, ")
        sb.AppendLine("  [ActivityPlan] [text]  NULL, ")
        sb.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
        sb.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [InterestSource] [text]  NULL, ")
        sb.AppendLine("  [StartDate] [datetime]  NULL, ")
        sb.AppendLine("  [HireRequired] [bit]  Not NULL, ")
        sb.AppendLine("  [CurrentLevel] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
        sb.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Activity] [text]  Not NULL, ")
        sb.AppendLine("  [TeacherID] [text]  NULL, ")
        sb.AppendLine("  [Subject] [text]  NULL, ")
        sb.AppendLine("  [ActivityPlanType] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ActivityRate] [text]  NULL, ")
        sb.AppendLine("  [DiscountCodeID] [text]  NULL, ")
        sb.AppendLine("  [Bursary1] [text]  NULL, ")
        sb.AppendLine("  [Bursary2] [text]  NULL, ")
        ' Bursary1Amt, Bursary2Amt and Discount are Not NULL money columns, so an insert needs a
        ' number for each one, zero included, rather than NULL.
        sb.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
        sb.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
        sb.AppendLine("  [Remission] [text]  NULL, ")
        sb.AppendLine("  [Subsidy] [text]  NULL, ")
        sb.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Discount] [money]  Not NULL, ")
        sb.AppendLine("  [VATCode] [text]  NULL, ")
        sb.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [FinishDate] [datetime]  NULL, ")
        sb.AppendLine("  [LeaveReason] [text]  NULL, ")
        sb.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [OfferDate] [datetime]  NULL, ")
        sb.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [OfferDetails] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [RejectionDetails] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ChangeRequestDate] [datetime]  NULL, ")
        sb.AppendLine("  [ChangeRequestInfo] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [LeaveRequestNotificationDate] [datetime]  NULL, ")
        sb.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ")
        sb.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [HireID] [text]  NULL, ")
        sb.AppendLine("  [AcademicYear] [text]  NULL, ")
        sb.AppendLine("  [TransferedFrom] [text]  NULL, ")
        sb.AppendLine("  [PupilFirstName] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [PupilLastName] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [PupilSchoolYear] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [PupilSchoolClass] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [PupilDOB] [datetime]  NULL, ")
        sb.AppendLine("  [Gender] [text]  NULL, ")
        sb.AppendLine("  [ParentGuardianEmail] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [LastConnectionRequest] [datetime]  NULL, ")
        sb.AppendLine("  [ConnectionRequestCnt] [tinyint]  Not NULL, ")
        sb.AppendLine("  [AcceptedDate] [datetime]  NULL, ")
        sb.AppendLine("  [ProgressedFrom] [text]  NULL, ")
        sb.AppendLine("  [ProgressedNotification] [datetime]  NULL, ")
        sb.AppendLine("  [Term1InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [Term2InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [Term3InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [Term4InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [Term5InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [Term6InvoiceLineID] [text]  NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ' The last column also closes the column list, so a column added after it has to move the
        ' ")" to the new line and put a comma on this one.
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        ' Every index name starts with the table name because SQLite requires index names to be
        ' unique within a database; this lets the normal and Master tables exist side by side
        ' without a clash. Each index is built in a fresh StringBuilder, so each list entry holds
        ' exactly one statement.
        sb.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Activity On " & TableName & " (Activity)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_ActivityPlan On " & TableName & " (ActivityPlan)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_ActivityRate On " & TableName & " (ActivityRate)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Booker On " & TableName & " (Booker)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Bursary1 On " & TableName & " (Bursary1)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Bursary2 On " & TableName & " (Bursary2)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_VenueContactID On " & TableName & " (VenueContactID)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_DiscountCodeID On " & TableName & " (DiscountCodeID)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Term1InvoiceLineID On " & TableName & " (Term1InvoiceLineID)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Gender On " & TableName & " (Gender)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_HireID On " & TableName & " (HireID)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_InterestSource On " & TableName & " (InterestSource)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_LeaveReason On " & TableName & " (LeaveReason)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_AdditionalInformationForm On " & TableName & " (AdditionalInformationForm)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_ProspectusItem On " & TableName & " (ProspectusItem)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Remission On " & TableName & " (Remission)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Subject On " & TableName & " (Subject)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Subsidy On " & TableName & " (Subsidy)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_TeacherID On " & TableName & " (TeacherID)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_ProgressedFrom On " & TableName & " (ProgressedFrom)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_TransferedFrom On " & TableName & " (TransferedFrom)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        sb.AppendLine("CREATE INDEX " & TableName & "_Status On " & TableName & " (Status)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        ' Composite index on PupilID then Status. Because PupilID is the leftmost column, SQLite
        ' can also use this index for lookups on PupilID alone.
        sb.AppendLine("CREATE INDEX " & TableName & "_PupilIDStatus On " & TableName & " (PupilID,Status)")
        Lines.Add(sb.ToString)

        sb = New StringBuilder()
        ' Composite index led by ActivityPlan, for lookups that filter on both ActivityPlan and
        ' AcademicYear.
        sb.AppendLine("CREATE INDEX " & TableName & "_ActivityPlanAcademicYear On " & TableName & " (ActivityPlan,AcademicYear)")
        Lines.Add(sb.ToString)


        ' Deleting before inserting leaves exactly one tblSyncTables row for this table name, even
        ' when the list is run again. The insert gives no column list, so its two values, the
        ' table name and 6, fill tblSyncTables's columns in their declared order; UserGroupModel
        ' writes 1 in the same place.
        Lines.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Lines.Add("Insert into tblSyncTables values ('" & TableName & "',6)")


        Return Lines

    End Function

    ''' <summary>
    ''' The application as the diary services name it (PupilActivity_ApplicationID): its TuitionApplicant key.
    ''' </summary>
    Public ReadOnly Property ApplicationID As Guid
        Get
            ' Returns the same Guid as TuitionApplicant, so the two can never differ.
            Return TuitionApplicant
        End Get
    End Property

    ''' <summary>
    ''' The application this one was first made as: the one it was transferred from, else itself.
    ''' </summary>
    Public ReadOnly Property OriginalApplicationFK As Guid?
        Get
            ' With two arguments, If returns TransferedFrom when it has a value; otherwise it
            ' returns TuitionApplicant widened to Guid?, so the result always has a value. For
            ' example, with TransferedFrom = Nothing the result is this record's own key. Only
            ' this record's TransferedFrom is read, and no further links are followed.
            Return If(TransferedFrom, TuitionApplicant)
        End Get
    End Property

End Class

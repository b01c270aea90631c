' Carries one record of activity, application, pupil, venue and date details as plain get/set
' properties. Each property is backed by a private field and tagged with DataMember so it can take
' part in data contract serialization. The constructor puts every property into a known starting
' state: nullable Guid and Date properties get no value, Integer and Guid properties get their
' type defaults, and most String properties get an empty string. Nothing in the class computes or
' validates values, so whatever code fills an instance decides what each property holds.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Public Class Activity_SelectSummaryByPupilAcademicYearModel
    Inherits ListBaseModel

#Region "Properties & Prop Backers"

#Region "Properties"
    ''' <summary>
    ''' Nullable, so an instance can show that no contact is set, and HasValue is False right after
    ''' construction.
    ''' </summary>
    Private _ContactID As Guid?
    <DataMember>
    Public Property ContactID() As Guid?
        Get
            Return _ContactID
        End Get
        Set(ByVal value As Guid?)
            _ContactID = value
        End Set
    End Property

    Private _Debtor As Guid?
    <DataMember>
    Public Property Debtor() As Guid?
        Get
            Return _Debtor
        End Get
        Set(ByVal value As Guid?)
            _Debtor = value
        End Set
    End Property

    ''' <summary>
    ''' Plain Integer, so it can never be absent: it reads 0 after construction, and the setter
    ''' accepts any Integer without a range check.
    ''' </summary>
    Private _ServiceTypeCategory As Integer
    <DataMember>
    Public Property ServiceTypeCategory() As Integer
        Get
            Return _ServiceTypeCategory
        End Get
        Set(ByVal value As Integer)
            _ServiceTypeCategory = value
        End Set
    End Property

    Private _Booker As Guid?
    <DataMember>
    Public Property Booker() As Guid?
        Get
            Return _Booker
        End Get
        Set(ByVal value As Guid?)
            _Booker = value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable Guid, so absence can only appear as Guid.Empty, which the constructor leaves
    ''' here; readers cannot tell an unset value from an explicitly empty one.
    ''' </summary>
    Private _ServiceType As Guid
    <DataMember>
    Public Property ServiceType() As Guid
        Get
            Return _ServiceType
        End Get
        Set(ByVal value As Guid)
            _ServiceType = value
        End Set
    End Property

    ''' <summary>
    ''' Like ServiceType, this has no null state and holds Guid.Empty until something assigns it.
    ''' </summary>
    Private _ActivityID As Guid
    <DataMember>
    Public Property ActivityID() As Guid
        Get
            Return _ActivityID
        End Get
        Set(ByVal value As Guid)
            _ActivityID = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so a record can lack an application time, and it starts with no value.
    ''' </summary>
    Private _ApplicationDateTime As Date?
    <DataMember>
    Public Property ApplicationDateTime() As Date?
        Get
            Return _ApplicationDateTime
        End Get
        Set(ByVal value As Date?)
            _ApplicationDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Strings in this class get no length or format checks, and the constructor starts this one at
    ''' an empty string rather than Nothing.
    ''' </summary>
    Private _ApplicationRef As String
    <DataMember>
    Public Property ApplicationRef() As String
        Get
            Return _ApplicationRef
        End Get
        Set(ByVal value As String)
            _ApplicationRef = value
        End Set
    End Property

    Private _ActivityStatus As String
    <DataMember>
    Public Property ActivityStatus() As String
        Get
            Return _ActivityStatus
        End Get
        Set(ByVal value As String)
            _ActivityStatus = value
        End Set
    End Property

    Private _TransferredTo As Guid?
    <DataMember>
    Public Property TransferredTo() As Guid?
        Get
            Return _TransferredTo
        End Get
        Set(ByVal value As Guid?)
            _TransferredTo = value
        End Set
    End Property

    Private _LeaveRequestInfo As String
    <DataMember>
    Public Property LeaveRequestInfo() As String
        Get
            Return _LeaveRequestInfo
        End Get
        Set(ByVal value As String)
            _LeaveRequestInfo = value
        End Set
    End Property

    Private _LeaveReasonInfo As String
    <DataMember>
    Public Property LeaveReasonInfo() As String
        Get
            Return _LeaveReasonInfo
        End Get
        Set(ByVal value As String)
            _LeaveReasonInfo = value
        End Set
    End Property

    Private _PupilFirstName As String
    <DataMember>
    Public Property PupilFirstName() As String
        Get
            Return _PupilFirstName
        End Get
        Set(ByVal value As String)
            _PupilFirstName = value
        End Set
    End Property

    Private _PupilLastName As String
    <DataMember>
    Public Property PupilLastName() As String
        Get
            Return _PupilLastName
        End Get
        Set(ByVal value As String)
            _PupilLastName = value
        End Set
    End Property

    Private _PupilID As Guid?
    <DataMember>
    Public Property PupilID() As Guid?
        Get
            Return _PupilID
        End Get
        Set(ByVal value As Guid?)
            _PupilID = value
        End Set
    End Property

    Private _InvoiceTransID As Guid?
    <DataMember>
    Public Property InvoiceTransID() As Guid?
        Get
            Return _InvoiceTransID
        End Get
        Set(ByVal value As Guid?)
            _InvoiceTransID = value
        End Set
    End Property

    Private _ActivityDsc As String
    <DataMember>
    Public Property ActivityDsc() As String
        Get
            Return _ActivityDsc
        End Get
        Set(ByVal value As String)
            _ActivityDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Integer with no unit stated in the code; the constructor's Nothing assignment makes it 0,
    ''' not null.
    ''' </summary>
    Private _Duration As Integer
    <DataMember>
    Public Property Duration() As Integer
        Get
            Return _Duration
        End Get
        Set(ByVal value As Integer)
            _Duration = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike most String properties here, the constructor leaves this one as Nothing, so readers
    ''' must check for null before calling string members on it.
    ''' </summary>
    Private _ActivityType As String
    <DataMember>
    Public Property ActivityType() As String
        Get
            Return _ActivityType
        End Get
        Set(ByVal value As String)
            _ActivityType = value
        End Set
    End Property

    Private _ParentStatus As String
    <DataMember>
    Public Property ParentStatus() As String
        Get
            Return _ParentStatus
        End Get
        Set(ByVal value As String)
            _ParentStatus = value
        End Set
    End Property

    Private _StartDate As Date?
    <DataMember>
    Public Property StartDate() As Date?
        Get
            Return _StartDate
        End Get
        Set(ByVal value As Date?)
            _StartDate = value
        End Set
    End Property

    ''' <summary>
    ''' ParentArchive, ApplicantsRequireApproval, HireAvailable, EvidenceRequired and TestIndicator
    ''' are all plain Integers with no enforced range, and each reads 0 after construction.
    ''' </summary>
    Private _ParentArchive As Integer
    <DataMember>
    Public Property ParentArchive() As Integer
        Get
            Return _ParentArchive
        End Get
        Set(ByVal value As Integer)
            _ParentArchive = value
        End Set
    End Property

    Private _ApplicantsRequireApproval As Integer
    <DataMember>
    Public Property ApplicantsRequireApproval() As Integer
        Get
            Return _ApplicantsRequireApproval
        End Get
        Set(ByVal value As Integer)
            _ApplicantsRequireApproval = value
        End Set
    End Property

    Private _EndDate As Date?
    <DataMember>
    Public Property EndDate() As Date?
        Get
            Return _EndDate
        End Get
        Set(ByVal value As Date?)
            _EndDate = value
        End Set
    End Property

    Private _AssociatedHireID As Guid?
    <DataMember>
    Public Property AssociatedHireID() As Guid?
        Get
            Return _AssociatedHireID
        End Get
        Set(ByVal value As Guid?)
            _AssociatedHireID = value
        End Set
    End Property

    Private _HireAvailable As Integer
    <DataMember>
    Public Property HireAvailable() As Integer
        Get
            Return _HireAvailable
        End Get
        Set(ByVal value As Integer)
            _HireAvailable = value
        End Set
    End Property

    ''' <summary>
    ''' AcademicYear is a nullable Guid while AcademicYearNo below is a plain Integer, so a fresh
    ''' instance has the Guid unset but the number reading 0, and the class does not keep the two
    ''' consistent.
    ''' </summary>
    Private _AcademicYear As Guid?
    <DataMember>
    Public Property AcademicYear() As Guid?
        Get
            Return _AcademicYear
        End Get
        Set(ByVal value As Guid?)
            _AcademicYear = value
        End Set
    End Property

    Private _AcademicYearNo As Integer
    <DataMember>
    Public Property AcademicYearNo() As Integer
        Get
            Return _AcademicYearNo
        End Get
        Set(ByVal value As Integer)
            _AcademicYearNo = value
        End Set
    End Property

    ''' <summary>
    ''' Left as Nothing by the constructor rather than an empty string, so it needs the same null
    ''' check as ActivityType.
    ''' </summary>
    Private _VenueDsc As String
    <DataMember>
    Public Property VenueDsc() As String
        Get
            Return _VenueDsc
        End Get
        Set(ByVal value As String)
            _VenueDsc = value
        End Set
    End Property

    Private _EvidenceRequired As Integer
    <DataMember>
    Public Property EvidenceRequired() As Integer
        Get
            Return _EvidenceRequired
        End Get
        Set(ByVal value As Integer)
            _EvidenceRequired = value
        End Set
    End Property

    Private _AcceptedDate As Date?
    <DataMember>
    Public Property AcceptedDate() As Date?
        Get
            Return _AcceptedDate
        End Get
        Set(ByVal value As Date?)
            _AcceptedDate = value
        End Set
    End Property

    ''' <summary>
    ''' ActivityStartDate and ActivityEndDate are separate nullable dates from StartDate and
    ''' EndDate, and the class neither relates the pairs nor checks that an end falls after a start.
    ''' </summary>
    Private _ActivityStartDate As Date?
    <DataMember>
    Public Property ActivityStartDate() As Date?
        Get
            Return _ActivityStartDate
        End Get
        Set(ByVal value As Date?)
            _ActivityStartDate = value
        End Set
    End Property

    Private _ActivityEndDate As Date?
    <DataMember>
    Public Property ActivityEndDate() As Date?
        Get
            Return _ActivityEndDate
        End Get
        Set(ByVal value As Date?)
            _ActivityEndDate = value
        End Set
    End Property

    Private _TestIndicator As Integer
    <DataMember>
    Public Property TestIndicator() As Integer
        Get
            Return _TestIndicator
        End Get
        Set(ByVal value As Integer)
            _TestIndicator = value
        End Set
    End Property

#End Region 'Properties

#End Region 'Properties & Prop Backers

#Region "Procedures"

    ''' <summary>
    ''' Assigning Nothing in VB gives each property its type's default. For example, Me.Duration =
    ''' Nothing stores 0, Me.ServiceType = Nothing stores Guid.Empty, and Me.StartDate = Nothing
    ''' stores a Date? whose HasValue is False. The assignments go through the property setters, so
    ''' any logic later added to a setter also runs during construction.
    ''' </summary>
    Public Sub New()
        Me.ContactID = Nothing
        Me.Debtor = Nothing
        Me.ServiceTypeCategory = Nothing
        Me.Booker = Nothing
        Me.ServiceType = Nothing
        Me.ActivityID = Nothing
        Me.ApplicationDateTime = Nothing
        ' The String properties set to an empty string here never start as Nothing; ActivityType
        ' and VenueDsc are the two left as Nothing.
        Me.ApplicationRef = ""
        Me.ActivityStatus = ""
        Me.TransferredTo = Nothing
        Me.LeaveRequestInfo = ""
        Me.LeaveReasonInfo = ""
        Me.PupilFirstName = ""
        Me.PupilLastName = ""
        Me.PupilID = Nothing
        Me.InvoiceTransID = Nothing
        Me.ActivityDsc = ""
        Me.Duration = Nothing
        ' For a String, Nothing stays a null reference rather than becoming an empty string.
        Me.ActivityType = Nothing
        Me.ParentStatus = ""
        Me.StartDate = Nothing
        Me.ParentArchive = Nothing
        Me.ApplicantsRequireApproval = Nothing
        Me.EndDate = Nothing
        Me.AssociatedHireID = Nothing
        Me.HireAvailable = Nothing
        Me.AcademicYear = Nothing
        Me.AcademicYearNo = Nothing
        Me.VenueDsc = Nothing
        Me.EvidenceRequired = Nothing
        Me.AcceptedDate = Nothing
        Me.ActivityStartDate = Nothing
        Me.ActivityEndDate = Nothing
        Me.TestIndicator = Nothing
    End Sub

#End Region 'Procedures

End Class

' Holds one record of activity application details as get/set properties over private fields, each
' tagged with DataMember for data contract serialization. The constructor chooses every default:
' nullable Guid, Date and Integer properties start with no value, plain Integer and Guid
' properties start at their type defaults, and all String properties start empty.
' ApplicationDateTime is stamped with the current local time. Setters store whatever they are
' given without checks.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Public Class Activity_SelectWaitingApplicationsByContactModel
    Inherits ListBaseModel

#Region "Properties & Prop Backers"

#Region "Properties"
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
    ''' Non-nullable Guid, so an unset value reads as Guid.Empty after construction.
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
    ''' Non-nullable Date here, so it always holds some moment, and the constructor fills it with
    ''' Date.Now rather than leaving the zero date.
    ''' </summary>
    Private _ApplicationDateTime As Date
    <DataMember>
    Public Property ApplicationDateTime() As Date
        Get
            Return _ApplicationDateTime
        End Get
        Set(ByVal value As Date)
            _ApplicationDateTime = value
        End Set
    End Property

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

    ''' <summary>
    ''' Nullable Integer in this model, so an absent transaction reads as no value rather than 0.
    ''' </summary>
    Private _InvoiceTransID As Integer?
    <DataMember>
    Public Property InvoiceTransID() As Integer?
        Get
            Return _InvoiceTransID
        End Get
        Set(ByVal value As Integer?)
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
    ''' Plain Integers like this one and ApplicantsRequireApproval read 0 after construction and get
    ''' no range check.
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

    ''' <summary>
    ''' Nullable, unlike the Integer properties above, so it starts with no value rather than 0.
    ''' </summary>
    Private _HireAvailable As Integer?
    <DataMember>
    Public Property HireAvailable() As Integer?
        Get
            Return _HireAvailable
        End Get
        Set(ByVal value As Integer?)
            _HireAvailable = value
        End Set
    End Property

#End Region 'Properties

#End Region 'Properties & Prop Backers

#Region "Procedures"

    ''' <summary>
    ''' The Nothing assignments yield type defaults. ServiceTypeCategory, ParentArchive and
    ''' ApplicantsRequireApproval become 0, and ServiceType and ActivityID become Guid.Empty.
    ''' Booker, Debtor, PupilID, InvoiceTransID, StartDate, EndDate, AssociatedHireID and
    ''' HireAvailable are left with no value.
    ''' </summary>
    Public Sub New()
        Me.ServiceTypeCategory = Nothing
        Me.Booker = Nothing
        Me.Debtor = Nothing
        Me.ServiceType = Nothing
        Me.ActivityID = Nothing
        ' Date.Now is read once per construction, so two instances built moments apart hold
        ' different local times. A caller that assigns the property afterwards simply replaces
        ' this value.
        Me.ApplicationDateTime = Date.Now
        Me.ApplicationRef = ""
        Me.ActivityStatus = ""
        Me.LeaveReasonInfo = ""
        Me.PupilFirstName = ""
        Me.PupilLastName = ""
        Me.PupilID = Nothing
        Me.InvoiceTransID = Nothing
        Me.ActivityDsc = ""
        Me.ParentStatus = ""
        Me.StartDate = Nothing
        Me.ParentArchive = Nothing
        Me.ApplicantsRequireApproval = Nothing
        Me.EndDate = Nothing
        Me.AssociatedHireID = Nothing
        Me.HireAvailable = Nothing
    End Sub

#End Region 'Procedures

End Class

' Holds one issue and one of its events in a single flat object. It carries the issue's id,
' number, summary, status, dates, severity, classification, team, area, resolution date and
' allocated contact, with display texts for them. It also carries an event's id, time, detail,
' raiser name, type and optional attachment. Every instance therefore carries the issue's values
' alongside one event's values. All properties are pass-throughs marked for data-contract
' serialization. The only behaviour is the constructor's choice of starting values: it gives the
' issue a new Guid, leaves the event id as Guid.Empty and stamps three dates with the current
' local time.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class IssueEvent_SelectIssueEventsByIssueModel
    Inherits ListBaseModel

#Region "Declarations"

    Private _IssueID As Guid
    Private _IssueSummary As String
    Private _IssueNo As Integer
    Private _IssueDateTime As Date
    Private _LastUpdateDateTime As Date
    Private _IssueStatus As String
    ''' <summary>
    ''' IssueSeverity and IssueArea are plain Guid and start as Guid.Empty, while
    ''' IssueClassification and IssueTeam are Guid? and start with no value. An absent reference is
    ''' therefore tested with Guid.Empty for the first pair but with HasValue for the second.
    ''' </summary>
    Private _IssueSeverity As Guid
    Private _IssueClassification As Guid?
    Private _IssueTeam As Guid?
    Private _IssueArea As Guid
    ''' <summary>
    ''' Nullable, and HasValue is False on a new instance. The code ties it to no particular
    ''' IssueStatus text.
    ''' </summary>
    Private _ResolvedDate As Date?
    ''' <summary>
    ''' Nullable, so an issue with no allocated contact has HasValue = False rather than Guid.Empty.
    ''' </summary>
    Private _AllocatedToContactID As Guid?
    '---- displ values
    Private _IssueAreaDsc As String
    Private _IssueTeamDsc As String
    Private _IssueSeverityDsc As String
    Private _IssueClassificationDsc As String
    Private _AllocatedToDsc As String
    Private _IssueRaisedBy As String
    Private _EventRaisedBy As String

    ''' <summary>
    ''' From here the fields form the event half of the object. IssueEventID starts as Guid.Empty,
    ''' unlike IssueID, which gets a fresh Guid.
    ''' </summary>
    Private _IssueEventID As Guid
    Private _IssueEventDateTime As Date
    Private _IssueEventDetail As String
    Private _RaisedByName As String
    Private _EventType As String
    ''' <summary>
    ''' Nullable, so an event without an attachment keeps HasValue = False.
    ''' </summary>
    Private _AttachmentID As Guid?

#End Region

#Region "Properties"

    <DataMember()>
    Public Property IssueID As Guid
        Get
            Return _IssueID
        End Get
        Set(value As Guid)
            _IssueID = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueSummary As String
        Get
            Return _IssueSummary
        End Get
        Set(value As String)
            _IssueSummary = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueNo As Integer
        Get
            Return _IssueNo
        End Get
        Set(value As Integer)
            _IssueNo = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueDateTime As Date
        Get
            Return _IssueDateTime
        End Get
        Set(value As Date)
            _IssueDateTime = value
        End Set
    End Property

    <DataMember()>
    Public Property LastUpdateDateTime As Date
        Get
            Return _LastUpdateDateTime
        End Get
        Set(value As Date)
            _LastUpdateDateTime = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueStatus As String
        Get
            Return _IssueStatus
        End Get
        Set(value As String)
            _IssueStatus = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueSeverity As Guid
        Get
            Return _IssueSeverity
        End Get
        Set(value As Guid)
            _IssueSeverity = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueClassification As Guid?
        Get
            Return _IssueClassification
        End Get
        Set(value As Guid?)
            _IssueClassification = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueTeam As Guid?
        Get
            Return _IssueTeam
        End Get
        Set(value As Guid?)
            _IssueTeam = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueArea As Guid
        Get
            Return _IssueArea
        End Get
        Set(value As Guid)
            _IssueArea = value
        End Set
    End Property

    <DataMember()>
    Public Property ResolvedDate As Date?
        Get
            Return _ResolvedDate
        End Get
        Set(value As Date?)
            _ResolvedDate = value
        End Set
    End Property

    <DataMember()>
    Public Property AllocatedToContactID As Guid?
        Get
            Return _AllocatedToContactID
        End Get
        Set(value As Guid?)
            _AllocatedToContactID = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueAreaDsc As String
        Get
            Return _IssueAreaDsc
        End Get
        Set(value As String)
            _IssueAreaDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueTeamDsc As String
        Get
            Return _IssueTeamDsc
        End Get
        Set(value As String)
            _IssueTeamDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueSeverityDsc As String
        Get
            Return _IssueSeverityDsc
        End Get
        Set(value As String)
            _IssueSeverityDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueClassificationDsc As String
        Get
            Return _IssueClassificationDsc
        End Get
        Set(value As String)
            _IssueClassificationDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property AllocatedToDsc As String
        Get
            Return _AllocatedToDsc
        End Get
        Set(value As String)
            _AllocatedToDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueRaisedBy As String
        Get
            Return _IssueRaisedBy
        End Get
        Set(value As String)
            _IssueRaisedBy = value
        End Set
    End Property

    <DataMember()>
    Public Property EventRaisedBy As String
        Get
            Return _EventRaisedBy
        End Get
        Set(value As String)
            _EventRaisedBy = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueEventID As Guid
        Get
            Return _IssueEventID
        End Get
        Set(value As Guid)
            _IssueEventID = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueEventDateTime As Date
        Get
            Return _IssueEventDateTime
        End Get
        Set(value As Date)
            _IssueEventDateTime = value
        End Set
    End Property

    <DataMember()>
    Public Property IssueEventDetail As String
        Get
            Return _IssueEventDetail
        End Get
        Set(value As String)
            _IssueEventDetail = value
        End Set
    End Property

    <DataMember()>
    Public Property RaisedByName As String
        Get
            Return _RaisedByName
        End Get
        Set(value As String)
            _RaisedByName = value
        End Set
    End Property

    <DataMember()>
    Public Property EventType As String
        Get
            Return _EventType
        End Get
        Set(value As String)
            _EventType = value
        End Set
    End Property

    <DataMember()>
    Public Property AttachmentID As Guid?
        Get
            Return _AttachmentID
        End Get
        Set(value As Guid?)
            _AttachmentID = value
        End Set
    End Property

#End Region

#Region "Ctor"

    Public Sub New()
        MyBase.New()
        ' Only IssueID gets a new random Guid; IssueEventID below gets Guid.Empty. A freshly built
        ' instance thus has a non-empty issue id and an empty event id, and the empty event id can
        ' be tested to see whether event values were filled in.
        IssueID = Guid.NewGuid
        IssueSummary = ""
        ' Starts at 0. The code does not generate or check issue numbers.
        IssueNo = 0
        ' DateTime.Now is local time, not UTC. It is read separately here, on the next line and
        ' for IssueEventDateTime, so the three starting values can differ by a few ticks.
        IssueDateTime = DateTime.Now
        LastUpdateDateTime = DateTime.Now
        IssueStatus = ""
        IssueSeverity = Guid.Empty
        IssueClassification = Nothing
        IssueTeam = Nothing
        IssueArea = Guid.Empty
        ResolvedDate = Nothing
        AllocatedToContactID = Nothing
        ' Display texts start as Nothing, whereas IssueSummary, IssueStatus, both raised-by names
        ' and the event text fields start as "". Only the latter can have string members called on
        ' them without a Nothing check.
        IssueAreaDsc = Nothing
        IssueTeamDsc = Nothing
        IssueSeverityDsc = Nothing
        IssueClassificationDsc = Nothing
        AllocatedToDsc = Nothing
        IssueRaisedBy = ""
        EventRaisedBy = ""
        IssueEventID = Guid.Empty
        IssueEventDateTime = DateTime.Now
        IssueEventDetail = ""
        RaisedByName = ""
        EventType = ""
        ' The nullable fields set to Nothing (classification, team, resolved date, allocated
        ' contact and this one) all start with HasValue = False.
        AttachmentID = Nothing
    End Sub

#End Region

End Class

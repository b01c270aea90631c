' Holds one exam session availability row as serializable properties, each a plain get/set over
' its own field with no checks. The constructor gives a new random session key, empty strings for
' every text field, zero cost, the current time for both dates, Nothing for the two optional
' activity keys and Guid.Empty for the service type. Its properties match the event availability
' row, except that ExamSessionCode takes the place of EventCode, Cost is an Integer, and there are
' no contact, deposit, age or venue fields.
Imports Tortenix.Xperios.Core

''' <summary>
''' <para><b>Auto-coded</b></para>
''' <para>Model for spExamSession_SelectOnLineAvailability stored procedure.</para>
''' </summary>
Public Class ExamSession_SelectOnLineAvailabilityModel
    Inherits ListBaseModel

    #Region "Data"
    Private _ExamSession As Guid
    ''' <summary>ExamSession.</summary>
    ''' <returns>Guid.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamSession() As Guid
        Get
            Return _ExamSession
        End Get
        Set
            _ExamSession = Value
        End Set
    End Property

    Private _ExamSessionDsc As String
    ''' <summary>ExamSessionDsc.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamSessionDsc() As String
        Get
            Return _ExamSessionDsc
        End Get
        Set
            _ExamSessionDsc = Value
        End Set
    End Property

    Private _FullDsc As String
    ''' <summary>FullDsc.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property FullDsc() As String
        Get
            Return _FullDsc
        End Get
        Set
            _FullDsc = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer, so only whole amounts are stored; this differs from the Decimal Cost on the event
    ''' availability row, and a fractional amount must be converted to a whole number before it is
    ''' assigned.
    ''' </summary>
    Private _Cost As Integer
    ''' <summary>Cost.</summary>
    ''' <returns>Integer.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property Cost() As Integer
        Get
            Return _Cost
        End Get
        Set
            _Cost = Value
        End Set
    End Property

    ''' <summary>
    ''' StartDate and EndDate each call Date.Now separately in the constructor, so on a fresh
    ''' instance EndDate may be a few ticks after StartDate.
    ''' </summary>
    Private _StartDate As Date
    ''' <summary>StartDate.</summary>
    ''' <returns>Date.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set
            _StartDate = Value
        End Set
    End Property

    Private _EndDate As Date
    ''' <summary>EndDate.</summary>
    ''' <returns>Date.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property EndDate() As Date
        Get
            Return _EndDate
        End Get
        Set
            _EndDate = Value
        End Set
    End Property

    Private _ExamSessionCode As String
    ''' <summary>ExamSessionCode.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ExamSessionCode() As String
        Get
            Return _ExamSessionCode
        End Get
        Set
            _ExamSessionCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here means no activity level is set; test HasValue before reading Value, which
    ''' throws InvalidOperationException when no value is held.
    ''' </summary>
    Private _ActivityLevel As Guid?
    ''' <summary>ActivityLevel.</summary>
    ''' <returns>Guid?.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ActivityLevel() As Guid?
        Get
            Return _ActivityLevel
        End Get
        Set
            _ActivityLevel = Value
        End Set
    End Property

    Private _ActivitySection As Guid?
    ''' <summary>ActivitySection.</summary>
    ''' <returns>Guid?.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ActivitySection() As Guid?
        Get
            Return _ActivitySection
        End Get
        Set
            _ActivitySection = Value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable, so it can never be Nothing; the constructor gives it Guid.Empty as its
    ''' starting value.
    ''' </summary>
    Private _ServiceType As Guid
    ''' <summary>ServiceType.</summary>
    ''' <returns>Guid.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ServiceType() As Guid
        Get
            Return _ServiceType
        End Get
        Set
            _ServiceType = Value
        End Set
    End Property

    Private _Audience As String
    ''' <summary>Audience.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property Audience() As String
        Get
            Return _Audience
        End Get
        Set
            _Audience = Value
        End Set
    End Property

    Private _MinimumRequirements As String
    ''' <summary>MinimumRequirements.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property MinimumRequirements() As String
        Get
            Return _MinimumRequirements
        End Get
        Set
            _MinimumRequirements = Value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates the object with default values.
    ''' </summary>
    Public Sub New()
        ExamSession = Guid.NewGuid()
        ExamSessionDsc = ""
        FullDsc = ""
        Cost = 0
        StartDate = Date.Now()
        EndDate = Date.Now()
        ExamSessionCode = ""
        ActivityLevel = Nothing
        ActivitySection = Nothing
        ServiceType = Guid.Empty
        ' Text fields start as empty strings, so string methods can be used on a fresh instance
        ' without a null check.
        Audience = ""
        MinimumRequirements = ""
    End Sub
#End Region

End Class

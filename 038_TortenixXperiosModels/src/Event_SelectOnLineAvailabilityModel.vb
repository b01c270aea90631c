' Holds one row of event availability data as serializable properties, each a plain get/set over
' its own private field with no checks or conversions. No property depends on another, so they can
' be set in any order. The parameterless constructor gives every property a starting value: a
' fresh Guid for the event key, empty strings for text, zero for money and ages, the current time
' for both dates, Nothing for the two optional activity keys and Guid.Empty for the service type.
Imports Tortenix.Xperios.Core

''' <summary>
''' <para><b>Auto-coded</b></para>
''' <para>Model for spEvent_SelectOnLineAvailability stored procedure.</para>
''' </summary>
Public Class Event_SelectOnLineAvailabilityModel
    Inherits ListBaseModel

    #Region "Data"
    ''' <summary>
    ''' The constructor fills this with Guid.NewGuid(), so two instances built by default never
    ''' share a key; a key loaded from data replaces it through the setter.
    ''' </summary>
    Private _EventID As Guid
    ''' <summary>EventID.</summary>
    ''' <returns>Guid.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property EventID() As Guid
        Get
            Return _EventID
        End Get
        Set
            _EventID = Value
        End Set
    End Property

    Private _EventDsc As String
    ''' <summary>EventDsc.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property EventDsc() As String
        Get
            Return _EventDsc
        End Get
        Set
            _EventDsc = Value
        End Set
    End Property

    Private _ContactName As String
    ''' <summary>ContactName.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property ContactName() As String
        Get
            Return _ContactName
        End Get
        Set
            _ContactName = Value
        End Set
    End Property

    ''' <summary>
    ''' Decimal keeps exact base-ten amounts, so a cost such as 12.50 is stored without binary
    ''' rounding; it starts at zero.
    ''' </summary>
    Private _Cost As Decimal
    ''' <summary>Cost.</summary>
    ''' <returns>Decimal.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property Cost() As Decimal
        Get
            Return _Cost
        End Get
        Set
            _Cost = Value
        End Set
    End Property

    ''' <summary>
    ''' Deposit and Cost are independent Decimal values, and no code here ties one to the other or
    ''' keeps the deposit at or below the cost.
    ''' </summary>
    Private _Deposit As Decimal
    ''' <summary>Deposit.</summary>
    ''' <returns>Decimal.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property Deposit() As Decimal
        Get
            Return _Deposit
        End Get
        Set
            _Deposit = Value
        End Set
    End Property

    ''' <summary>
    ''' FullDsc is stored separately from EventDsc; each is set on its own and neither is built from
    ''' the other.
    ''' </summary>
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
    ''' Byte limits the value to the range 0 through 255, so an age outside that range cannot be
    ''' held here.
    ''' </summary>
    Private _AgeFrom As Byte
    ''' <summary>AgeFrom.</summary>
    ''' <returns>Byte.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property AgeFrom() As Byte
        Get
            Return _AgeFrom
        End Get
        Set
            _AgeFrom = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of AgeFrom with the same 0 to 255 range; both start at 0 and no code
    ''' here compares them.
    ''' </summary>
    Private _AgeTo As Byte
    ''' <summary>AgeTo.</summary>
    ''' <returns>Byte.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property AgeTo() As Byte
        Get
            Return _AgeTo
        End Get
        Set
            _AgeTo = Value
        End Set
    End Property

    ''' <summary>
    ''' StartDate and EndDate each read Date.Now in a separate call in the constructor, so on a
    ''' fresh instance EndDate can be a few ticks later than StartDate rather than exactly equal.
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

    Private _EventCode As String
    ''' <summary>EventCode.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property EventCode() As String
        Get
            Return _EventCode
        End Get
        Set
            _EventCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Nullable: Nothing means no level is set and HasValue is False, whereas ServiceType is
    ''' non-nullable and cannot hold Nothing.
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

    Private _VenueDsc As String
    ''' <summary>VenueDsc.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property VenueDsc() As String
        Get
            Return _VenueDsc
        End Get
        Set
            _VenueDsc = Value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates the object with default values.
    ''' </summary>
    Public Sub New()
        EventID = Guid.NewGuid()
        EventDsc = ""
        ContactName = ""
        Cost = 0.00
        Deposit = 0.00
        FullDsc = ""
        AgeFrom = 0
        AgeTo = 0
        StartDate = Date.Now()
        EndDate = Date.Now()
        EventCode = ""
        ' Assigning Nothing leaves both optional keys without a value; reading .Value on either
        ' before a key is set throws InvalidOperationException, so check HasValue first.
        ActivityLevel = Nothing
        ActivitySection = Nothing
        ServiceType = Guid.Empty
        Audience = ""
        MinimumRequirements = ""
        ' Every string property starts as an empty string rather than Nothing, so string methods
        ' can be called on a fresh instance without a null check.
        VenueDsc = ""
    End Sub
#End Region

End Class

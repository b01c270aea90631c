' Holds one application record as a set of data-contract properties, together with the list of its
' lines. The constructor gives every property a starting value, including a fresh ApplicationID,
' the current local time and an empty line list, so a new instance is usable without further
' setup. AddApplicationLine is how lines join the application: it creates an ApplicationLineModel,
' copies the current ApplicationID into it and appends it to the list. ApplicationStatus is a
' plain string whose known values are the one-letter codes in the nested ApplicationStatusEnum
' class.
Imports Tortenix.Xperios.Core

Public Class ApplicationModel
    Inherits ListBaseModel


#Region "Fields"


    ''' <summary>
    ''' Backing fields for the properties below; the Guid? fields can hold no value, so a link such
    ''' as the booker, debtor, interest source or invoice transaction may be absent, while
    ''' ApplicationID is a non-nullable Guid and always holds some value.
    ''' </summary>
    Private _ApplicationID As Guid
    Private _ApplicationDateTime As DateTime
    Private _ZendevioContactID As Guid?
    Private _ApplicationStatus As String
    Private _Booker As Guid?
    Private _BookerEmail As String
    Private _Debtor As Guid?
    Private _ApplicationRef As String
    ''' <summary>
    ''' The four Decimal amounts keep exact base-ten values, so a sum such as 0.10 + 0.20 gives
    ''' exactly 0.30 rather than a binary rounding of it.
    ''' </summary>
    Private _TransValue As Decimal
    Private _PaidAmount As Decimal
    Private _Cost As Decimal
    Private _GoodsValue As Decimal
    Private _VATValue As Decimal
    Private _PaymentStatus As String
    Private _InterestSource As Guid?
    Private _ApplicationNo As Integer
    Private _PaymentOptionNo As Integer
    Private _InvoiceTransID As Guid?
    Private _IPAddress As String
    Private _InitialEmailSent As Boolean
    Private _GAAsked As Boolean
    Private _GAAgreed As Boolean
    Private _CreditAccount As Boolean

    ''' <summary>
    ''' Line list owned by this application; AddApplicationLine appends to it, so it must not be
    ''' Nothing when that method runs.
    ''' </summary>
    Private _ApplicationLineModels As List(Of ApplicationLineModel)


#End Region


#Region "Properties"


    ''' <summary>
    ''' DataMember marks each property for data-contract serialization, so renaming a property
    ''' changes the member name seen in serialized data unless a Name is given on the attribute.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property ApplicationID As Guid
        Get
            Return _ApplicationID
        End Get
        Set(value As Guid)
            _ApplicationID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property ApplicationDateTime As DateTime
        Get
            Return _ApplicationDateTime
        End Get
        Set(value As DateTime)
            _ApplicationDateTime = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property ZendevioContactID As Guid?
        Get
            Return _ZendevioContactID
        End Get
        Set(value As Guid?)
            _ZendevioContactID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property ApplicationStatus As String
        Get
            Return _ApplicationStatus
        End Get
        Set(value As String)
            _ApplicationStatus = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property Booker As Guid?
        Get
            Return _Booker
        End Get
        Set(value As Guid?)
            _Booker = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property BookerEmail As String
        Get
            Return _BookerEmail
        End Get
        Set(value As String)
            _BookerEmail = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property Debtor As Guid?
        Get
            Return _Debtor
        End Get
        Set(value As Guid?)
            _Debtor = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property ApplicationRef As String
        Get
            Return _ApplicationRef
        End Get
        Set(value As String)
            _ApplicationRef = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property TransValue As Decimal
        Get
            Return _TransValue
        End Get
        Set(value As Decimal)
            _TransValue = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property PaidAmount As Decimal
        Get
            Return _PaidAmount
        End Get
        Set(value As Decimal)
            _PaidAmount = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property Cost As Decimal
        Get
            Return _Cost
        End Get
        Set(value As Decimal)
            _Cost = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property GoodsValue As Decimal
        Get
            Return _GoodsValue
        End Get
        Set(value As Decimal)
            _GoodsValue = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property VATValue As Decimal
        Get
            Return _VATValue
        End Get
        Set(value As Decimal)
            _VATValue = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property PaymentStatus As String
        Get
            Return _PaymentStatus
        End Get
        Set(value As String)
            _PaymentStatus = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property InterestSource As Guid?
        Get
            Return _InterestSource
        End Get
        Set(value As Guid?)
            _InterestSource = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property ApplicationNo As Integer
        Get
            Return _ApplicationNo
        End Get
        Set(value As Integer)
            _ApplicationNo = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property PaymentOptionNo As Integer
        Get
            Return _PaymentOptionNo
        End Get
        Set(value As Integer)
            _PaymentOptionNo = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property InvoiceTransID As Guid?
        Get
            Return _InvoiceTransID
        End Get
        Set(value As Guid?)
            _InvoiceTransID = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property IPAddress As String
        Get
            Return _IPAddress
        End Get
        Set(value As String)
            _IPAddress = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property InitialEmailSent As Boolean
        Get
            Return _InitialEmailSent
        End Get
        Set(value As Boolean)
            _InitialEmailSent = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property GAAsked As Boolean
        Get
            Return _GAAsked
        End Get
        Set(value As Boolean)
            _GAAsked = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property GAAgreed As Boolean
        Get
            Return _GAAgreed
        End Get
        Set(value As Boolean)
            _GAAgreed = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property CreditAccount As Boolean
        Get
            Return _CreditAccount
        End Get
        Set(value As Boolean)
            _CreditAccount = value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the whole list and accepts Nothing; lines added earlier through
    ''' AddApplicationLine stay only in the list that was replaced.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property ApplicationLineModels As List(Of ApplicationLineModel)
        Get
            Return _ApplicationLineModels
        End Get
        Set(value As List(Of ApplicationLineModel))
            _ApplicationLineModels = value
        End Set
    End Property


#End Region


    ''' <summary>
    ''' Sets every property through its setter so a new instance starts with known values: empty
    ''' strings rather than Nothing, zero amounts, False flags and no linked IDs.
    ''' </summary>
    Public Sub New()
        ' A new GUID per instance, so two models built without loading stored data do not share an
        ' ApplicationID.
        Me.ApplicationID = Guid.NewGuid
        ' Local time, not UTC, so the value depends on the time zone of the machine that creates
        ' the instance.
        Me.ApplicationDateTime = DateTime.Now
        Me.ZendevioContactID = Nothing
        ' A new application starts with the Completed code "D", not Pending.
        Me.ApplicationStatus = ApplicationStatusEnum.Completed
        Me.Booker = Nothing
        Me.BookerEmail = ""
        Me.Debtor = Nothing
        Me.ApplicationRef = ""
        Me.TransValue = 0.00
        Me.PaidAmount = 0.00
        Me.Cost = 0.00
        Me.GoodsValue = 0.00
        Me.VATValue = 0.00
        Me.PaymentStatus = ""
        Me.InterestSource = Nothing
        Me.ApplicationNo = 0
        Me.PaymentOptionNo = 0
        Me.InvoiceTransID = Nothing
        Me.IPAddress = ""
        Me.InitialEmailSent = False
        Me.GAAsked = False
        Me.GAAgreed = False
        Me.CreditAccount = False

        ' Starts the line list empty so AddApplicationLine can append straight away.
        Me.ApplicationLineModels = New List(Of ApplicationLineModel)

    End Sub

    ''' <summary>
    ''' Creates a line tied to this application by copying the ApplicationID as it is at the time of
    ''' the call; if ApplicationID is changed afterwards, lines added earlier keep the old value, so
    ''' set the ID before adding lines. The new line is returned so the caller can fill in its other
    ''' properties.
    ''' </summary>
    Public Function AddApplicationLine() As ApplicationLineModel
        Dim m As New ApplicationLineModel
        m.ApplicationID = Me.ApplicationID
        Me.ApplicationLineModels.Add(m)
        Return m
    End Function

    ''' <summary>
    ''' Groups the one-letter status codes as String constants instead of an Enum, so
    ''' ApplicationStatus is stored and serialized as a short code; the property itself accepts any
    ''' string, not only these three.
    ''' </summary>
    Public Class ApplicationStatusEnum
        Public Const Completed As String = "D"
        Public Const Pending As String = "P"
        Public Const ThirdParty As String = "T"
    End Class

End Class

' Holds one row of an outstanding-invoice result with per-line detail, as plain get/set properties
' over private backing fields, each marked as a data member for serialization. Nothing here
' computes or validates: every setter stores its value as given and every getter returns it
' unchanged, so any totals or balances come from whoever fills the row. Field initializers give
' each new instance its starting state, including a fresh TransID and the construction-time clock
' in TransDate. The class inherits BIQueryBaseModel and adds only these columns.
Imports Tortenix.Xperios.Core

Public Class BIQuery_DLInvoiceOutstandingDetailedModel
    Inherits BIQueryBaseModel

    ''' <summary>
    ''' A new Guid is generated for every instance built with New, so two default rows differ until
    ''' a loader overwrites the value; a serializer that skips constructors, as
    ''' DataContractSerializer does, leaves it Guid.Empty when the payload omits it.
    ''' </summary>
    Private _TransID As Guid = Guid.NewGuid
    <Runtime.Serialization.DataMember>
    Public Property TransID() As Guid
        Get
            Return _TransID
        End Get
        Set(ByVal value As Guid)
            _TransID = value
        End Set
    End Property

    Private _TransNo As Integer = 0
    <Runtime.Serialization.DataMember>
    Public Property TransNo() As Integer
        Get
            Return _TransNo
        End Get
        Set(ByVal value As Integer)
            _TransNo = value
        End Set
    End Property

    ''' <summary>
    ''' Date.Now is read once at construction, in local time with Kind Local, so an unassigned row
    ''' reports its creation moment rather than any transaction date.
    ''' </summary>
    Private _TransDate As Date = Date.Now
    <Runtime.Serialization.DataMember>
    Public Property TransDate() As Date
        Get
            Return _TransDate
        End Get
        Set(ByVal value As Date)
            _TransDate = value
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable with a zero default, so an unassigned value reads the same as an assigned 0.
    ''' </summary>
    Private _TransValue As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property TransValue() As Decimal
        Get
            Return _TransValue
        End Get
        Set(ByVal value As Decimal)
            _TransValue = value
        End Set
    End Property

    Private _PaidValue As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property PaidValue() As Decimal
        Get
            Return _PaidValue
        End Get
        Set(ByVal value As Decimal)
            _PaidValue = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, unlike TransValue and PaidValue: Nothing stays distinct from 0, and VB lifted
    ''' arithmetic propagates it, so LineValue - LinePaidValue is Nothing when either side is
    ''' Nothing rather than a number.
    ''' </summary>
    Private _LineValue As Decimal? = Nothing
    <Runtime.Serialization.DataMember>
    Public Property LineValue() As Decimal?
        Get
            Return _LineValue
        End Get
        Set(ByVal value As Decimal?)
            _LineValue = value
        End Set
    End Property

    Private _LinePaidValue As Decimal? = Nothing
    <Runtime.Serialization.DataMember>
    Public Property LinePaidValue() As Decimal?
        Get
            Return _LinePaidValue
        End Get
        Set(ByVal value As Decimal?)
            _LinePaidValue = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string, so reads need no null check unless a caller assigns Nothing,
    ''' which the setter stores unchanged.
    ''' </summary>
    Private _InvoiceHeading As String = ""
    <Runtime.Serialization.DataMember>
    Public Property InvoiceHeading() As String
        Get
            Return _InvoiceHeading
        End Get
        Set(ByVal value As String)
            _InvoiceHeading = value
        End Set
    End Property

    Private _Narrative As String = ""
    <Runtime.Serialization.DataMember>
    Public Property Narrative() As String
        Get
            Return _Narrative
        End Get
        Set(ByVal value As String)
            _Narrative = value
        End Set
    End Property

    ''' <summary>
    ''' Not given a new Guid like TransID; it stays Guid.Empty until assigned.
    ''' </summary>
    Private _Debtor As Guid = Guid.Empty
    <Runtime.Serialization.DataMember>
    Public Property Debtor() As Guid
        Get
            Return _Debtor
        End Get
        Set(ByVal value As Guid)
            _Debtor = value
        End Set
    End Property

    Private _ContactName As String = ""
    <Runtime.Serialization.DataMember>
    Public Property ContactName() As String
        Get
            Return _ContactName
        End Get
        Set(ByVal value As String)
            _ContactName = value
        End Set
    End Property

    Private _FirstName As String = ""
    <Runtime.Serialization.DataMember>
    Public Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(ByVal value As String)
            _FirstName = value
        End Set
    End Property

    ''' <summary>
    ''' A plain Decimal defaulting to zero, so an unset value cannot be told apart from an assigned
    ''' 0.
    ''' </summary>
    Private _ScheduledPaymentValue As Decimal = 0.0
    <Runtime.Serialization.DataMember>
    Public Property ScheduledPaymentValue() As Decimal
        Get
            Return _ScheduledPaymentValue
        End Get
        Set(ByVal value As Decimal)
            _ScheduledPaymentValue = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing rather than an empty string like the name and heading fields, so code
    ''' formatting or comparing it must handle a null string.
    ''' </summary>
    Private _InvoiceStatusDsc As String = Nothing
    <Runtime.Serialization.DataMember>
    Public Property InvoiceStatusDsc() As String
        Get
            Return _InvoiceStatusDsc
        End Get
        Set(ByVal value As String)
            _InvoiceStatusDsc = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Nothing, the same as InvoiceStatusDsc.
    ''' </summary>
    Private _ServiceTypeDsc As String = Nothing
    <Runtime.Serialization.DataMember>
    Public Property ServiceTypeDsc() As String
        Get
            Return _ServiceTypeDsc
        End Get
        Set(ByVal value As String)
            _ServiceTypeDsc = value
        End Set
    End Property

    ''' <summary>
    ''' The two ledger text fields default to empty strings, unlike the status, service-type and
    ''' department descriptions, which start as Nothing.
    ''' </summary>
    Private _LedgerCodeDsc As String = ""
    <Runtime.Serialization.DataMember>
    Public Property LedgerCodeDsc() As String
        Get
            Return _LedgerCodeDsc
        End Get
        Set(ByVal value As String)
            _LedgerCodeDsc = value
        End Set
    End Property

    Private _LedgerCodeRef As String = ""
    <Runtime.Serialization.DataMember>
    Public Property LedgerCodeRef() As String
        Get
            Return _LedgerCodeRef
        End Get
        Set(ByVal value As String)
            _LedgerCodeRef = value
        End Set
    End Property

    ''' <summary>
    ''' Like InvoiceStatusDsc and ServiceTypeDsc, begins as Nothing, so a row that never receives a
    ''' department still serializes this member with a null value.
    ''' </summary>
    Private _DepartmentDsc As String = Nothing
    <Runtime.Serialization.DataMember>
    Public Property DepartmentDsc() As String
        Get
            Return _DepartmentDsc
        End Get
        Set(ByVal value As String)
            _DepartmentDsc = value
        End Set
    End Property

End Class

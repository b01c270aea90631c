' Holds one summary row of an outstanding-invoice result: the header-level columns of the detailed
' row type in this project, without its line values, narrative, service, ledger or department
' columns. Every property is a plain get/set pair over a private field marked as a data member,
' with no validation or derived values. Initializers set a new TransID and the construction-time
' TransDate on each instance; money columns start at zero and text columns at empty strings,
' except InvoiceStatusDsc.
Imports Tortenix.Xperios.Core

Public Class BIQuery_DLInvoiceOutstandingModel
    Inherits BIQueryBaseModel

    ''' <summary>
    ''' Each instance built with New gets its own Guid here, so an unloaded row still has a
    ''' non-empty id that matches no stored transaction.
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
    ''' Captures local time when the instance is created; it changes only through the setter.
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

    ''' <summary>
    ''' Non-nullable with a zero default, so an invoice with no payments and a row whose payment was
    ''' never loaded both read 0.
    ''' </summary>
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

    ''' <summary>
    ''' Starts as Guid.Empty rather than a generated value, unlike TransID above.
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
    ''' Zero by default, like the other money columns, and never checked against TransValue or
    ''' PaidValue here.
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
    ''' The only text column here that starts as Nothing instead of an empty string, so callers must
    ''' null-check it before string operations.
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

End Class

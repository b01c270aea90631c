' A serializable data holder derived from ListBaseModel that carries wallet-dashboard values:
' outstanding debt, payment schedule, academic year number, attached card details, an invoice's
' identity, number, date and value, the next instalment with its due date, and a paid value. Each
' property is a plain get/set over a private backing field with no validation or derived logic.
' Each property is marked DataMember so it takes part in data-contract serialization. Nullable
' fields start as Nothing so a missing value stays distinct from zero, while the non-nullable ones
' start at 0, an empty string, Guid.Empty or the creation time.
Imports Tortenix.Xperios.Core

Public Class DLInvoice_SelectDashboardWalletByDebtorModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Empty, so every field keeps the initializer value shown beside it until a setter runs.
    ''' </summary>
    Public Sub New()

    End Sub

#Region " Entity Property: OutstandingDebt                                                "

    ''' <summary>
    ''' Nullable so that an absent debt figure stays Nothing rather than reading as zero.
    ''' </summary>
    Dim _OutstandingDebt As Decimal? = Nothing

    <Runtime.Serialization.DataMember>
    Public Property OutstandingDebt() As Decimal?
        Get
            Return _OutstandingDebt
        End Get
        Set(ByVal value As Decimal?)
            _OutstandingDebt = value
        End Set
    End Property

#End Region

#Region " Entity Property: PaymentSchedule                                                "

    Dim _PaymentSchedule As Guid? = Nothing

    <Runtime.Serialization.DataMember>
    Public Property PaymentSchedule() As Guid?
        Get
            Return _PaymentSchedule
        End Get
        Set(ByVal value As Guid?)
            _PaymentSchedule = value
        End Set
    End Property

#End Region

#Region " Entity Property: AcademicYearNo                                                "

    ''' <summary>
    ''' Not nullable: an unset academic year number reads as 0, which callers cannot tell apart from
    ''' a supplied 0.
    ''' </summary>
    Dim _AcademicYearNo As Int32 = 0

    <Runtime.Serialization.DataMember>
    Public Property AcademicYearNo() As Int32
        Get
            Return _AcademicYearNo
        End Get
        Set(ByVal value As Int32)
            _AcademicYearNo = value
        End Set
    End Property

#End Region

#Region " Entity Property: CardAttached                                                "

    ''' <summary>
    ''' Held as Int32 rather than Boolean, so any integer is accepted; the setter does not restrict
    ''' it to 0 or 1.
    ''' </summary>
    Dim _CardAttached As Int32 = 0

    <Runtime.Serialization.DataMember>
    Public Property CardAttached() As Int32
        Get
            Return _CardAttached
        End Get
        Set(ByVal value As Int32)
            _CardAttached = value
        End Set
    End Property

#End Region

#Region " Entity Property: CardType                                                "

    ''' <summary>
    ''' String fields start as an empty string, so reading one on a fresh instance gives "" rather
    ''' than Nothing, though the setter still accepts Nothing.
    ''' </summary>
    Dim _CardType As String = ""

    <Runtime.Serialization.DataMember>
    Public Property CardType() As String
        Get
            Return _CardType
        End Get
        Set(ByVal value As String)
            _CardType = value
        End Set
    End Property

#End Region

#Region " Entity Property: Expires                                                "

    Dim _Expires As String = ""

    <Runtime.Serialization.DataMember>
    Public Property Expires() As String
        Get
            Return _Expires
        End Get
        Set(ByVal value As String)
            _Expires = value
        End Set
    End Property

#End Region

#Region " Entity Property: Last4Digits                                                "

    ''' <summary>
    ''' Kept as text, which preserves leading zeros: "0042" stays four characters, whereas stored as
    ''' a number it would become 42.
    ''' </summary>
    Dim _Last4Digits As String = ""

    <Runtime.Serialization.DataMember>
    Public Property Last4Digits() As String
        Get
            Return _Last4Digits
        End Get
        Set(ByVal value As String)
            _Last4Digits = value
        End Set
    End Property

#End Region

#Region " Entity Property: InvoiceTransID                                                "

    ''' <summary>
    ''' Not nullable, unlike PaymentSchedule and NextInstalmentID, so an unset value is Guid.Empty
    ''' rather than Nothing.
    ''' </summary>
    Dim _InvoiceTransID As Guid = Guid.Empty

    <Runtime.Serialization.DataMember>
    Public Property InvoiceTransID() As Guid
        Get
            Return _InvoiceTransID
        End Get
        Set(ByVal value As Guid)
            _InvoiceTransID = value
        End Set
    End Property

#End Region

#Region " Entity Property: InvoiceHeading                                                "

    Dim _InvoiceHeading As String = ""

    <Runtime.Serialization.DataMember>
    Public Property InvoiceHeading() As String
        Get
            Return _InvoiceHeading
        End Get
        Set(ByVal value As String)
            _InvoiceHeading = value
        End Set
    End Property

#End Region

#Region " Entity Property: TransNo                                                "

    Dim _TransNo As Int32 = 0

    <Runtime.Serialization.DataMember>
    Public Property TransNo() As Int32
        Get
            Return _TransNo
        End Get
        Set(ByVal value As Int32)
            _TransNo = value
        End Set
    End Property

#End Region

#Region " Entity Property: TransDate                                                "

    ''' <summary>
    ''' Initialized from Date.Now when the instance is created, so an unset TransDate holds the
    ''' local construction time, not a transaction date, and two instances built moments apart
    ''' differ.
    ''' </summary>
    Dim _TransDate As Date = Date.Now

    <Runtime.Serialization.DataMember>
    Public Property TransDate() As Date
        Get
            Return _TransDate
        End Get
        Set(ByVal value As Date)
            _TransDate = value
        End Set
    End Property

#End Region

#Region " Entity Property: TransValue                                                "

    Dim _TransValue As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property TransValue() As Decimal
        Get
            Return _TransValue
        End Get
        Set(ByVal value As Decimal)
            _TransValue = value
        End Set
    End Property

#End Region

#Region " Entity Property: NextInstalmentID                                                "

    ''' <summary>
    ''' NextInstalmentID, NextInstalment and DueDate are each nullable and start as Nothing; each is
    ''' set on its own, so nothing here keeps them all present or all absent together.
    ''' </summary>
    Dim _NextInstalmentID As Guid? = Nothing

    <Runtime.Serialization.DataMember>
    Public Property NextInstalmentID() As Guid?
        Get
            Return _NextInstalmentID
        End Get
        Set(ByVal value As Guid?)
            _NextInstalmentID = value
        End Set
    End Property

#End Region

#Region " Entity Property: NextInstalment                                                "

    Dim _NextInstalment As Decimal? = Nothing

    <Runtime.Serialization.DataMember>
    Public Property NextInstalment() As Decimal?
        Get
            Return _NextInstalment
        End Get
        Set(ByVal value As Decimal?)
            _NextInstalment = value
        End Set
    End Property

#End Region

#Region " Entity Property: DueDate                                                "

    Dim _DueDate As Date? = Nothing

    <Runtime.Serialization.DataMember>
    Public Property DueDate() As Date?
        Get
            Return _DueDate
        End Get
        Set(ByVal value As Date?)
            _DueDate = value
        End Set
    End Property

#End Region

#Region " Entity Property: PaidValue                                                "

    ''' <summary>
    ''' Nullable here, so an absent paid value stays Nothing rather than defaulting to zero as
    ''' TransValue does.
    ''' </summary>
    Dim _PaidValue As Decimal? = Nothing

    <Runtime.Serialization.DataMember>
    Public Property PaidValue() As Decimal?
        Get
            Return _PaidValue
        End Get
        Set(ByVal value As Decimal?)
            _PaidValue = value
        End Set
    End Property

#End Region

End Class

' A data holder derived from ListBaseModel for an invoice breakdown: transaction identity, number,
' date, value and paid value, invoice type, academic year, debtor, descriptive strings, status,
' heading, and a list of DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModel items. Every
' property is a plain get/set over a private backing field marked DataMember for data-contract
' serialization, with no validation or derived values. The nested list is created with each
' instance, so items can be appended straight away.
Imports Tortenix.Xperios.Core

Public Class DLInvoice_SelectInvoiceBreakdownByTransIDModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Empty, so each field starts from the initializer beside it.
    ''' </summary>
    Public Sub New()

    End Sub

#Region " Entity Property: TransID                                                "

    ''' <summary>
    ''' Guid.NewGuid runs for every new instance, so each object starts with its own fresh TransID,
    ''' unlike AcademicYear and Debtor, which start at Guid.Empty; assigning TransID replaces it.
    ''' </summary>
    Dim _TransID As Guid = Guid.NewGuid

    <Runtime.Serialization.DataMember>
    Public Property TransID() As Guid
        Get
            Return _TransID
        End Get
        Set(ByVal value As Guid)
            _TransID = value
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
    ''' Set to Date.Now at construction, so until assigned it holds the local time the object was
    ''' built.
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

#Region " Entity Property: PaidValue                                                "

    ''' <summary>
    ''' Not nullable, unlike PaidValue on DLInvoice_SelectDashboardWalletByDebtorModel, so an unpaid
    ''' invoice and an absent figure both read as 0.
    ''' </summary>
    Dim _PaidValue As Decimal = 0

    <Runtime.Serialization.DataMember>
    Public Property PaidValue() As Decimal
        Get
            Return _PaidValue
        End Get
        Set(ByVal value As Decimal)
            _PaidValue = value
        End Set
    End Property

#End Region

#Region " Entity Property: InvoiceType                                                "

    ''' <summary>
    ''' Stored as Byte, so only values 0 to 255 fit; a larger value overflows when converted for
    ''' assignment.
    ''' </summary>
    Dim _InvoiceType As Byte = 0

    <Runtime.Serialization.DataMember>
    Public Property InvoiceType() As Byte
        Get
            Return _InvoiceType
        End Get
        Set(ByVal value As Byte)
            _InvoiceType = value
        End Set
    End Property

#End Region

#Region " Entity Property: AcademicYear                                                "

    Dim _AcademicYear As Guid = Guid.Empty

    <Runtime.Serialization.DataMember>
    Public Property AcademicYear() As Guid
        Get
            Return _AcademicYear
        End Get
        Set(ByVal value As Guid)
            _AcademicYear = value
        End Set
    End Property

#End Region

#Region " Entity Property: Debtor                                                "

    Dim _Debtor As Guid = Guid.Empty

    <Runtime.Serialization.DataMember>
    Public Property Debtor() As Guid
        Get
            Return _Debtor
        End Get
        Set(ByVal value As Guid)
            _Debtor = value
        End Set
    End Property

#End Region

#Region " Entity Property: AcademicYearDsc                                                "

    Dim _AcademicYearDsc As String = ""

    <Runtime.Serialization.DataMember>
    Public Property AcademicYearDsc() As String
        Get
            Return _AcademicYearDsc
        End Get
        Set(ByVal value As String)
            _AcademicYearDsc = value
        End Set
    End Property

#End Region

#Region " Entity Property: Status                                                "

    ''' <summary>
    ''' Status is free text with an empty-string default; nothing here limits which values it takes.
    ''' </summary>
    Dim _Status As String = ""

    <Runtime.Serialization.DataMember>
    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

#End Region

#Region " Entity Property: AcademicYearTermDsc                                                "

    ''' <summary>
    ''' Unlike the other string fields, this one starts as Nothing, so code reading it on an unset
    ''' instance must allow for Nothing before calling string methods.
    ''' </summary>
    Dim _AcademicYearTermDsc As String = Nothing

    <Runtime.Serialization.DataMember>
    Public Property AcademicYearTermDsc() As String
        Get
            Return _AcademicYearTermDsc
        End Get
        Set(ByVal value As String)
            _AcademicYearTermDsc = value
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

#Region " Extended Property: DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModelList "

    ''' <summary>
    ''' Created with the instance so the getter returns an empty list rather than Nothing; the
    ''' setter replaces the whole list reference and may set it to Nothing.
    ''' </summary>
    Dim _DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModelList As New List(Of DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModel)

    <Runtime.Serialization.DataMember>
    Public Property DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModelList() As List(Of DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModel)
        Get
            Return _DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModelList
        End Get
        Set(ByVal value As List(Of DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModel))
            _DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModelList = value
        End Set
    End Property

#End Region

End Class

' Carries one record as read/write properties: transaction identity, number and date, debtor and
' academic year Guids, transaction and paid amounts, status, order number, heading, a Byte type
' code, optional payment schedule fields, a narrative and names. Each property returns or stores
' its backing field with no checks, so nothing here relates PaidValue to TransValue or requires
' the schedule fields to be set together. The schedule-related fields are nullable, so a record
' can carry none of them, and every property is a DataMember under its own name.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class DLInvoice_SelectByDebtorAcademicYearModel
    Inherits ListBaseModel

#Region "Private Variables"
    ''' <summary>
    ''' A new instance gets a fresh Guid here and the current local time in TransDate, so unset rows
    ''' still differ in identity and look timestamped.
    ''' </summary>
    Private _TransID As Guid = Guid.NewGuid()
    Private _TransNo As Integer = 0
    Private _TransDate As Date = DateTime.Now
    Private _Debtor As Guid = Guid.Empty
    Private _TransValue As Decimal = Decimal.Zero
    Private _PaidValue As Decimal = Decimal.Zero
    Private _Status As String = ""
    Private _OrderNo As String = ""
    Private _InvoiceHeading As String = ""
    Private _AcademicYear As Guid = Guid.Empty
    ''' <summary>
    ''' Byte limits InvoiceType to 0 through 255; converting an Integer such as 300 with CByte
    ''' raises OverflowException before anything reaches this field.
    ''' </summary>
    Private _InvoiceType As Byte = 0
    ''' <summary>
    ''' Nothing leaves HasValue False; reading .Value on an unset PaymentSchedule or
    ''' PaymentScheduleLine throws InvalidOperationException, while GetValueOrDefault returns
    ''' Guid.Empty.
    ''' </summary>
    Private _PaymentSchedule As Guid? = Nothing
    Private _PaymentScheduleLine As Guid? = Nothing
    ''' <summary>
    ''' The ? after the field name makes it Nullable(Of Date), the same type as the DueDate
    ''' property, so Nothing here means no date rather than Date.MinValue.
    ''' </summary>
    Private _DueDate? As Date = Nothing
    ''' <summary>
    ''' Nullable Decimal keeps an absent Amount apart from a real zero: Nothing gives HasValue
    ''' False, while 0D gives HasValue True with value 0.
    ''' </summary>
    Private _Amount? As Decimal = Nothing
    ''' <summary>
    ''' Narrative through LastName start as Nothing, unlike Status, OrderNo and InvoiceHeading which
    ''' start empty, so string operations on these four need a Nothing check.
    ''' </summary>
    Private _Narrative As String = Nothing
    Private _PaymentScheduleLineStatus As String = Nothing
    Private _FirstName As String = Nothing
    Private _LastName As String = Nothing
#End Region

#Region "Properties"
    <DataMember()>
    Public Property TransID As Guid
        Get
            Return _TransID
        End Get
        Set(value As Guid)
            _TransID = value
        End Set
    End Property

    <DataMember()>
    Public Property TransNo As Integer
        Get
            Return _TransNo
        End Get
        Set(value As Integer)
            _TransNo = value
        End Set
    End Property

    <DataMember()>
    Public Property TransDate As Date
        Get
            Return _TransDate
        End Get
        Set(value As Date)
            _TransDate = value
        End Set
    End Property

    <DataMember()>
    Public Property Debtor As Guid
        Get
            Return _Debtor
        End Get
        Set(value As Guid)
            _Debtor = value
        End Set
    End Property

    <DataMember()>
    Public Property TransValue As Decimal
        Get
            Return _TransValue
        End Get
        Set(value As Decimal)
            _TransValue = value
        End Set
    End Property

    <DataMember()>
    Public Property PaidValue As Decimal
        Get
            Return _PaidValue
        End Get
        Set(value As Decimal)
            _PaidValue = value
        End Set
    End Property

    <DataMember()>
    Public Property Status As String
        Get
            Return _Status
        End Get
        Set(value As String)
            _Status = value
        End Set
    End Property

    <DataMember()>
    Public Property OrderNo As String
        Get
            Return _OrderNo
        End Get
        Set(value As String)
            _OrderNo = value
        End Set
    End Property

    <DataMember()>
    Public Property InvoiceHeading As String
        Get
            Return _InvoiceHeading
        End Get
        Set(value As String)
            _InvoiceHeading = value
        End Set
    End Property

    <DataMember()>
    Public Property AcademicYear As Guid
        Get
            Return _AcademicYear
        End Get
        Set(value As Guid)
            _AcademicYear = value
        End Set
    End Property

    <DataMember()>
    Public Property InvoiceType As Byte
        Get
            Return _InvoiceType
        End Get
        Set(value As Byte)
            _InvoiceType = value
        End Set
    End Property

    <DataMember()>
    Public Property PaymentSchedule As Guid?
        Get
            Return _PaymentSchedule
        End Get
        Set(value As Guid?)
            _PaymentSchedule = value
        End Set
    End Property

    <DataMember()>
    Public Property PaymentScheduleLine As Guid?
        Get
            Return _PaymentScheduleLine
        End Get
        Set(value As Guid?)
            _PaymentScheduleLine = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes Date? so a missing due date travels through serialization as Nothing instead of a
    ''' default date.
    ''' </summary>
    <DataMember()>
    Public Property DueDate As Date?
        Get
            Return _DueDate
        End Get
        Set(value As Date?)
            _DueDate = value
        End Set
    End Property

    <DataMember()>
    Public Property Amount As Decimal?
        Get
            Return _Amount
        End Get
        Set(value As Decimal?)
            _Amount = value
        End Set
    End Property

    <DataMember()>
    Public Property Narrative As String
        Get
            Return _Narrative
        End Get
        Set(value As String)
            _Narrative = value
        End Set
    End Property

    <DataMember()>
    Public Property PaymentScheduleLineStatus As String
        Get
            Return _PaymentScheduleLineStatus
        End Get
        Set(value As String)
            _PaymentScheduleLineStatus = value
        End Set
    End Property

    <DataMember()>
    Public Property FirstName As String
        Get
            Return _FirstName
        End Get
        Set(value As String)
            _FirstName = value
        End Set
    End Property

    <DataMember()>
    Public Property LastName As String
        Get
            Return _LastName
        End Get
        Set(value As String)
            _LastName = value
        End Set
    End Property

#End Region
End Class

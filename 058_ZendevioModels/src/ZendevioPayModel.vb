' Records one payment tied to a CustomerID and a ZendevioID, with amounts, transaction dates and a
' later dispersal, as DataMember properties over ListBaseModel. Every accessor passes values
' straight through, so no total is computed from Amount and Fee and no date is derived from
' another. Only the payment key and TransDate get generated values on construction. Both foreign
' keys start as Guid.Empty.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports Tortenix.Core

Public Class ZendevioPayModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Properties "

    Private _ZendevioPay As Guid = Guid.NewGuid
    <DataMember()>
    Public Property ZendevioPay() As Guid
        Get
            Return _ZendevioPay
        End Get
        Set(ByVal value As Guid)
            _ZendevioPay = value
        End Set
    End Property

    Private _CustomerID As Guid = Nothing
    <DataMember()>
    Public Property CustomerID() As Guid
        Get
            Return _CustomerID
        End Get
        Set(ByVal value As Guid)
            _CustomerID = value
        End Set
    End Property

    Private _ZendevioID As Guid = Nothing
    <DataMember()>
    Public Property ZendevioID() As Guid
        Get
            Return _ZendevioID
        End Get
        Set(ByVal value As Guid)
            _ZendevioID = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as an opaque string that starts empty; the class never parses or checks it.
    ''' </summary>
    Private _StripeRef As String = ""
    <DataMember()>
    Public Property StripeRef() As String
        Get
            Return _StripeRef
        End Get
        Set(ByVal value As String)
            _StripeRef = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to local time at construction via Date.Now, while OrgTransDate stays Nothing until
    ''' a caller assigns it.
    ''' </summary>
    Private _TransDate As Date = Date.Now
    <DataMember()>
    Public Property TransDate() As Date
        Get
            Return _TransDate
        End Get
        Set(ByVal value As Date)
            _TransDate = value
        End Set
    End Property

    Private _OrgTransDate As Date?
    <DataMember()>
    Public Property OrgTransDate() As Date?
        Get
            Return _OrgTransDate
        End Get
        Set(ByVal value As Date?)
            _OrgTransDate = value
        End Set
    End Property

    ''' <summary>
    ''' Decimal keeps exact base-10 amounts, so 10.10 minus 0.30 gives 9.80 with no rounding drift;
    ''' both Amount and Fee start at 0D, and negatives are accepted.
    ''' </summary>
    Private _Amount As Decimal = 0D
    <DataMember()>
    Public Property Amount() As Decimal
        Get
            Return _Amount
        End Get
        Set(ByVal value As Decimal)
            _Amount = value
        End Set
    End Property

    Private _Fee As Decimal = 0D
    <DataMember()>
    Public Property Fee() As Decimal
        Get
            Return _Fee
        End Get
        Set(ByVal value As Decimal)
            _Fee = value
        End Set
    End Property

    ''' <summary>
    ''' DispersalDate is Nothing and DispersalRef is empty until a dispersal is recorded; the two
    ''' are set separately and are not kept consistent.
    ''' </summary>
    Private _DispersalDate As Date?
    <DataMember()>
    Public Property DispersalDate() As Date?
        Get
            Return _DispersalDate
        End Get
        Set(ByVal value As Date?)
            _DispersalDate = value
        End Set
    End Property

    Private _DispersalRef As String = ""
    <DataMember()>
    Public Property DispersalRef() As String
        Get
            Return _DispersalRef
        End Get
        Set(ByVal value As String)
            _DispersalRef = value
        End Set
    End Property

    ''' <summary>
    ''' False by default, so every payment counts as non-test unless flagged.
    ''' </summary>
    Private _IsTestTransaction As Boolean = False
    <DataMember()>
    Public Property IsTestTransaction() As Boolean
        Get
            Return _IsTestTransaction
        End Get
        Set(ByVal value As Boolean)
            _IsTestTransaction = value
        End Set
    End Property

#End Region

End Class

' Holds one card payment transaction as a set of data-member properties, with a constructor that
' gives each one a starting value. A new instance gets a fresh identifier and the current time.
' Its text fields are empty, its numbers are zero and it has no parent transaction.
Imports System.Runtime.Serialization

Public Class CardTransactionModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Constructors"

    Sub New()
        ' A new Guid is drawn on every construction, so no two freshly built instances share an
        ' identifier.
        _CardTransaction = Guid.NewGuid
        _Debtor = Guid.Empty
        ' DateTime.Now gives local time, not UTC.
        _TransDate = DateTime.Now
        _TransValue = CDec(0)
        _InvoiceTransID = Guid.Empty
        _CardTransRef = ""
        _AuthorisationCode = ""
        _SecurityKey = ""
        _CustomerRef = ""
        _Last4Digits = ""
        _CardType = ""
        _Expires = ""
        _Status = ""
        _StatusDetail = ""
        _TransType = 0
        _TransNo = 0
        ' Nothing here means no parent transaction. This differs from Debtor and InvoiceTransID,
        ' which use Guid.Empty for "none".
        _ParentCardTransaction = Nothing
        _RefundedValue = CDec(0)
    End Sub

#End Region

#Region "Public Properties"

    <DataMember()> _
    Public Property CardTransaction As System.Guid

    <DataMember()> _
    Public Property Debtor As System.Guid

    <DataMember()> _
    Public Property TransDate As System.DateTime

    <DataMember()> _
    Public Property TransValue As System.Decimal

    <DataMember()> _
    Public Property InvoiceTransID As System.Guid

    <DataMember()> _
    Public Property CardTransRef As String

    <DataMember()> _
    Public Property AuthorisationCode As String

    <DataMember()> _
    Public Property SecurityKey As String

    <DataMember()> _
    Public Property CustomerRef As String

    <DataMember()> _
    Public Property Last4Digits As String

    <DataMember()> _
    Public Property CardType As String

    <DataMember()> _
    Public Property Expires As String

    <DataMember()> _
    Public Property Status As String

    <DataMember()> _
    Public Property StatusDetail As String

    <DataMember()> _
    Public Property TransType As Integer

    <DataMember()> _
    Public Property TransNo As Integer

    ''' <summary>
    ''' Being nullable lets "no parent" be told apart from a real Guid value.
    ''' </summary>
    <DataMember()> _
    Public Property ParentCardTransaction As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Property RefundedValue As Decimal

#End Region
End Class

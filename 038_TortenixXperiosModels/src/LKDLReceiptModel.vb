Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKDLReceiptModel
    Inherits LKLedgerTransactionModel
    Implements ILKRowBaseModel

#Region "Properties"

    ''' <summary>
    ''' Number to be used as a key type to identify the record from users.
    ''' </summary>
    <DataMember()>
    Public Property TransNo As Integer
    ''' <summary>
    ''' The sign rule matches journals: -40.00 records a 40.00 credit.
    ''' </summary>
    <DataMember()>
    Public Property TransValue As Decimal '+ve = DEBIT, -VE = CREDIT
    ''' <summary>
    ''' A new instance starts at 0, which is none of the listed types, so set it explicitly.
    ''' </summary>
    <DataMember()>
    Public Property ReceiptType As Byte '1:Cash 2:Cheque 3:Card
    <DataMember()>
    Public Property ChequeNo As String
    <DataMember()>
    Public Property Debtor As Guid
    ''' <summary>
    ''' Infers the debtor and ledgercode from the invoice and audit# together provides a unique ref
    ''' </summary>
    <DataMember()>
    Public Property InvoiceTransID As Guid
    ''' <summary>
    ''' Populated at time of import, associates a card transaction with a ledger transaction processed as a card payment based on what is imported.
    ''' </summary>
    <DataMember()>
    Public Property CardTransaction As Guid?
    <DataMember()>
    Public Property PaySlipNo As String
    <DataMember()>
    Public Property PaySlipDate As DateTime?
    ''' <summary>
    ''' Having the AY ensures that the LINEITEMS appear in the correct period
    ''' </summary>
    <DataMember()>
    Public Property AcademicYear As Guid?

#End Region

#Region "Methods"

#End Region


    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' TransID is not declared here. It is inherited from LKLedgerTransactionModel, and this
    ''' read-only ID only mirrors it for ILKRowBaseModel.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TransID
        End Get
    End Property
End Class

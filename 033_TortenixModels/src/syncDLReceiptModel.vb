' Carries the receipt fields of LKDLReceiptModel, each tagged DataMember for serialization, but
' has no Archive flag and no ID property.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncDLReceiptModel
    Inherits BaseModel

    <DataMember>
    Public Property TransID As Guid
    <DataMember>
    Public Property TransNo As Integer
    <DataMember>
    Public Property TransDate As Date
    <DataMember>
    Public Property TransValue As Decimal
    ''' <summary>
    ''' A plain Byte, unlike the nullable fields below, so it always holds a value from 0 to 255.
    ''' </summary>
    <DataMember>
    Public Property ReceiptType As Byte
    <DataMember>
    Public Property Narrative As String
    <DataMember>
    Public Property ChequeNo As String
    <DataMember>
    Public Property Debtor As Guid
    <DataMember>
    Public Property InvoiceTransID As Guid
    ''' <summary>
    ''' CardTransaction and PaySlipDate are nullable and may be Nothing, unlike Debtor and
    ''' InvoiceTransID, which always hold a Guid.
    ''' </summary>
    <DataMember>
    Public Property CardTransaction As Guid?
    <DataMember>
    Public Property PaySlipNo As String
    <DataMember>
    Public Property PaySlipDate As Date?

End Class

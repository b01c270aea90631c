' Carries an invoice header across a data contract: the invoice's identity, its debtor account,
' and the GA-prefixed name, address and registration date. Each auto-property is a DataMember, and
' nothing here validates or derives a value.
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoGiftAidInvoice
    <DataMember()> Public Property InvoiceSetDsc As String
    <DataMember()> Public Property InvoiceDate As Date
    <DataMember()> Public Property InvoiceNo As Integer
    <DataMember()> Public Property InvoiceID As Guid
    <DataMember()> Public Property DebtorAccountNo As String
    <DataMember()> Public Property GATitle As String
    <DataMember()> Public Property GAInitials As String
    <DataMember()> Public Property GALastName As String
    <DataMember()> Public Property GAAddressLine1 As String
    <DataMember()> Public Property GAAddressLine2 As String
    <DataMember()> Public Property GATown As String
    <DataMember()> Public Property GAPostcode As String
    ''' <summary>
    ''' Date is a value type, so an unset GARegistered or InvoiceDate reads as Date.MinValue rather
    ''' than Nothing.
    ''' </summary>
    <DataMember()> Public Property GARegistered As Date

End Class

' Carries one invoice header through DataContract serialization, nesting the billed debtor and the
' invoice lines so the whole invoice moves as a single object graph.
Imports System.Runtime.Serialization

Namespace ExternalSync
<DataContract()>
Public Class dtoInvoice

    <DataMember()>
    Public Property TransId As Guid

    <DataMember()>
    Public Property InvoiceNo As Integer

    <DataMember()>
    Public Property TransDate As Date

    <DataMember()>
    Public Property DueDate As Date

    <DataMember()>
    Public Property InvoiceHeading As String

    <DataMember()>
    Public Property TransValue As Decimal

    <DataMember()>
    Public Property FootNotes As String

    <DataMember()>
    Public Property BillingPeriod As Guid

    <DataMember()>
    Public Property PrintRequired As Boolean


    <DataMember()>
    Public Property dtoDebtor As dtoDebtor


    <DataMember()>
    Public Property dtoInvoiceLineList As List(Of dtoInvoiceLine)

End Class
End Namespace

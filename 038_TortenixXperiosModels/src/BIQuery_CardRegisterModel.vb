' Carries one row of card transaction data as serializable properties on top of the base query
' model, with no behaviour of its own.
Imports System.Runtime.Serialization

Public Class BIQuery_CardRegisterModel : Inherits Core.BIQueryBaseModel

    ''' <summary>
    ''' Each new instance gets a fresh Guid, whereas Debtor and InvoiceTransID start as Guid.Empty
    ''' until assigned.
    ''' </summary>
    <DataMember>
    Public Property CardTransaction As Guid = Guid.NewGuid

    <DataMember>
    Public Property TransDate As Date = Date.Now
    <DataMember>
    Public Property TransValue As Decimal = 0
    <DataMember>
    Public Property Debtor As Guid = Guid.Empty
    <DataMember>
    Public Property CardTransRef As String = ""

    <DataMember>
    Public Property CardType As String = ""
    <DataMember>
    Public Property ContactName As String = ""
    <DataMember>
    Public Property FirstName As String = ""
    <DataMember>
    Public Property AccountNo As String = ""

    <DataMember>
    Public Property InvoiceTransID As Guid = Guid.Empty
    <DataMember>
    Public Property AllocatedToInvoice As Integer = 0

End Class

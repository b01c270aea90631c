' Holds a term number and payment due date for a transaction; TransID starts as Nothing and
' PaymentDueBy as the current time.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class DLInvoice_SelectPaymentDueByModel
    Inherits ListBaseModel

    <DataMember> Public Property TransID As Guid? = Nothing
    <DataMember> Public Property TermNo As Integer = 0
    <DataMember> Public Property PaymentDueBy As Date = Date.Now

End Class

' Holds a debtor's balance, scheduled payment total, last card payment status and optional last
' payment and invoice dates.
Imports System.Runtime.Serialization

Public Class Debtor_SelectFinancialSummaryModel : Inherits Tortenix.Xperios.Core.ListBaseModel

 <DataMember>
 Public Property DebtorBalance As Decimal = 0.00
 <DataMember>
 Public Property ScheduledPayments As Decimal = 0.00
 <DataMember>
 Public Property LastCardPaymentStatus As String = ""
 ''' <summary>
 ''' Nothing means no date is set.
 ''' </summary>
 <DataMember>
 Public Property LastPayment As Date? = Nothing
 <DataMember>
 Public Property LastInvoice As Date? = Nothing

End Class

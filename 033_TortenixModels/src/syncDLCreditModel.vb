' Carries one credit header for serialization, with each property marked as a DataMember; it holds
' values only and has no logic.
Imports System.Runtime.Serialization

Public Class syncDLCreditModel
	Inherits Tortenix.Xperios.Core.BaseModel

	<DataMember()>
	Public Property TransID As Guid
	<DataMember()>
	Public Property TransNo As Integer
	<DataMember()>
	Public Property TransDate As Date
	<DataMember()>
	Public Property Debtor As Guid
	<DataMember()>
	Public Property GoodsValue As Decimal
	<DataMember()>
	Public Property VATValue As Decimal
	''' <summary>
	''' TransValue is stored next to GoodsValue and VATValue, and nothing here computes it or checks
	''' it against their sum.
	''' </summary>
	<DataMember()>
	Public Property TransValue As Decimal
	<DataMember()>
	Public Property Status As String
	<DataMember()>
	Public Property CreditHeading As String
	<DataMember()>
	Public Property FootNotes As String
	<DataMember()>
	Public Property InvoiceTransID As Guid
	<DataMember()>
	Public Property CreditReason As Guid
	<DataMember()>
	Public Property CreatedBy As Guid
	''' <summary>
	''' Authorisation date and user are both nullable, so either may be left unset.
	''' </summary>
	<DataMember()>
	Public Property AuthorisedDate As Date?
	<DataMember()>
	Public Property AuthorisedBy As Guid?
	<DataMember()>
	Public Property RequestReason As String
	<DataMember()>
	Public Property RequiresFinanceSync As Boolean
	<DataMember()>
	Public Property PrintRequired As Boolean
End Class

' Carries a debtor's financial summary: the balance and scheduled payments as Decimal, the last
' card payment status, and the dates of the last payment and the last invoice.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core

Public Class Debtor_SelectFinancialSummaryModel
	Inherits ListBaseModel

#Region "Public Properties"

	<Runtime.Serialization.DataMember()>
	Public Property DebtorBalance() As Decimal

	<Runtime.Serialization.DataMember()>
	Public Property ScheduledPayments() As Decimal

	<Runtime.Serialization.DataMember()>
	Public Property LastCardPaymentStatus() As String

	<Runtime.Serialization.DataMember()>
	Public Property LastPayment() As Date?

	<Runtime.Serialization.DataMember()>
	Public Property LastInvoice() As Date?

#End Region

#Region "Constructor"

	Public Sub New()

		_DebtorBalance = 0
		_ScheduledPayments = 0
		_LastCardPaymentStatus = ""
		' Both dates are nullable and start as Nothing, so an unset date reads HasValue False
		' rather than a default Date.
		_LastPayment = Nothing
		_LastInvoice = Nothing

	End Sub

#End Region


End Class

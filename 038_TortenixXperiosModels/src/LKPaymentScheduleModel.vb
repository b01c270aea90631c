' Holds one payment schedule row for a debtor: invoice type, installment option and status text,
' an academic year with an optional term, and stored card details. ILKRowBaseModel sees the row
' through ID, mapped to the PaymentSchedule key, and through Archive.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKPaymentScheduleModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties with Integrated Browsable Attributes"
	<DataMember>
	Public Property PaymentSchedule As Guid

	<DataMember>
	Public Property Debtor As Guid

	<DataMember>
	Public Property InvoiceType As Byte

	<DataMember>
	Public Property InstallmentOption As String

	<DataMember>
	Public Property Status As String

	<DataMember>
	Public Property AcademicYear As Guid

	''' <summary>
	''' Nullable, unlike AcademicYear, so a schedule can be left without a term.
	''' </summary>
	<DataMember>
	Public Property AcademicYearTerm As Guid?

	<DataMember>
	Public Property CardAttached As Boolean

	<DataMember>
	Public Property CustomerRef As String

	<DataMember>
	Public Property CardTransRef As String

	<DataMember>
	Public Property Last4Digits As String

	<DataMember>
	Public Property CardType As String

	<DataMember>
	Public Property Expires As String

	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	''' <summary>
	''' Returns PaymentSchedule on every read.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return Me.PaymentSchedule
		End Get
	End Property

#End Region

End Class

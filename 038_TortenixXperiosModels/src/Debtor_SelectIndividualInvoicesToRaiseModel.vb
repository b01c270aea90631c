''' <summary>
''' Holds the values for one individual debtor's invoice: service and source identifiers, debtor,
''' ledger and VAT references, contact names and emails, pupil, activity rate and dates, quantity,
''' discount, subsidy, remission, bursary amounts, instalment options and group or plan references.
''' No behaviour is defined here. Any list handling comes from the inherited base model. Every
''' property is a serialization data member with a default. Non-nullable identifiers such as
''' ServiceType and ActivityID start as Guid.Empty, while optional references are nullable and start
''' as Nothing. Callers must therefore test the two differently. Strings start as empty text and
''' numbers at zero.
''' </summary>
Public Class Debtor_SelectIndividualInvoicesToRaiseModel
	Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Properties"

	<System.Runtime.Serialization.DataMember()> _
	Public Property ServiceTypeCategory As Byte = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property InvoiceFrequency As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property ServiceType As Guid = Guid.Empty

	<System.Runtime.Serialization.DataMember()> _
	Public Property SourceType As Byte = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property ActivityID As Guid = Guid.Empty

	<System.Runtime.Serialization.DataMember()> _
	Public Property Debtor As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property LedgerCode As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property VATCode As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property FirstName As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property LastName As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property Email As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property FinanceEmail As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property Individual As Boolean = False

	<System.Runtime.Serialization.DataMember()> _
	Public Property ZendevioContactID As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property StartDate As Date? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property FinishDate As Date? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property PupilID As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property ActivityRate As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property Quantity As Integer = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property DeliveryRequired As Boolean = False

	<System.Runtime.Serialization.DataMember()> _
	Public Property DepositRequired As Boolean = False

	<System.Runtime.Serialization.DataMember()> _
	Public Property DiscountCodeID As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property Subsidy As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property Remission As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property DiscountDsc As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property Discount As Decimal = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property Bursary1Amt As Decimal = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property Bursary2Amt As Decimal = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property InstallmentOption As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property OfferInstallments As Boolean = False

	<System.Runtime.Serialization.DataMember()> _
	Public Property ResourceGroup As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property GroupID As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property ActivityPlan As Guid? = Nothing

#End Region

End Class

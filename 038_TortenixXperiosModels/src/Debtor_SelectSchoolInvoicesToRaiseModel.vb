''' <summary>
''' Holds the values for one school-level invoice line: service and source identifiers, debtor,
''' ledger and VAT references with a single-precision VAT rate, contact details, activity rate,
''' calculated and actual cost, narrative, purchase order number, duration and session count. All
''' properties are serialization data members with defaults. SourceType is an Integer here, and
''' SourceID takes the place of ActivityID. Narrative starts as Nothing rather than empty text, so
''' readers must allow for a null string. CalcCost and Cost are separate values, and nothing here
''' links them.
''' </summary>
Public Class Debtor_SelectSchoolInvoicesToRaiseModel
	Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Properties"

	<System.Runtime.Serialization.DataMember()> _
	Public Property ServiceTypeCategory As Byte = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property InvoiceFrequency As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property ServiceType As Guid = Guid.Empty

	<System.Runtime.Serialization.DataMember()> _
	Public Property SourceType As Integer = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property SourceID As Guid = Guid.Empty

	<System.Runtime.Serialization.DataMember()> _
	Public Property Debtor As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property LedgerCode As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property VATCode As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property VATRate As Single = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property ContactName As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property Email As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property FinanceEmail As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property ActivityRate As Guid? = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property CalcCost As Decimal = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property Cost As Decimal = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property Narrative As String = Nothing

	<System.Runtime.Serialization.DataMember()> _
	Public Property PONumber As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property Duration As Integer = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property Sessions As Integer = 0

#End Region

End Class

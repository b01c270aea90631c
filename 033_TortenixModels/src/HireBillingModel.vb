' Holds a hire's billing figures as serialisable properties: cost, two bursary amounts, a
' remission amount, a described discount, goods value and VAT, with each linked record held as a
' nullable Guid.
Imports System.Runtime.Serialization

Public Class HireBillingModel : Inherits Xperios.Core.ListBaseModel

#Region "Properties"
	<DataMember()>
	Public Property HireBilling As Guid = Guid.NewGuid
	<DataMember()>
	Public Property HireID As Guid = Guid.Empty
	<DataMember()>
	Public Property AcademicYear As Guid? = Nothing
	<DataMember()>
	Public Property Cost As Decimal = 0
	<DataMember()>
	Public Property Bursary1 As Guid? = Nothing
	<DataMember()>
	Public Property Bursary1Amt As Decimal = 0
	<DataMember()>
	Public Property Bursary2 As Guid? = Nothing
	<DataMember()>
	Public Property Bursary2Amt As Decimal = 0
	<DataMember()>
	Public Property Remission As Guid? = Nothing
	<DataMember()>
	Public Property RemissionAmt As Decimal = 0
	<DataMember()>
	Public Property DiscountDsc As String = ""
	<DataMember()>
	Public Property Discount As Decimal = 0
	<DataMember()>
	Public Property GoodsValue As Decimal = 0
	<DataMember()>
	Public Property VATRate As Single = 0
	<DataMember()>
	Public Property VATValue As Decimal = 0
	<DataMember()>
	Public Property Package As Guid? = Nothing
#End Region

End Class

' Carries the tuition billing fields from the row model, with each property marked DataMember for
' data contract serialization. It leaves out several of the row model's fields: PackageDsc,
' ActivityPlanDsc, AcademicYearDsc, AcademicYearNo, TransNo, TransID and Archive. It also has no
' ID mapping, so moving data between the two classes has to copy the shared properties by name.
Imports Tortenix.Core

Public Class syncTuitionBillingModel
    Inherits BaseModel

    <System.Runtime.Serialization.DataMember()>
    Public Property TuitionBilling As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property TuitionApplicant As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityPlan As Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityRate As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property StartDate As Date
    <System.Runtime.Serialization.DataMember()>
    Public Property EndDate As Date?
    <System.Runtime.Serialization.DataMember()>
    Public Property AcademicYear As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property Debtor As Guid
    <System.Runtime.Serialization.DataMember()>
    Public Property Cost As Decimal
	''' <summary>
	''' DiscountDsc is the only description text kept here, unlike the three other description
	''' fields on the row model.
	''' </summary>
	<System.Runtime.Serialization.DataMember()>
	Public Property DiscountDsc As String
	<System.Runtime.Serialization.DataMember()>
	Public Property Discount As Decimal
    <System.Runtime.Serialization.DataMember()>
    Public Property Bursary1 As Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property Bursary1Amt As Decimal
    <System.Runtime.Serialization.DataMember()>
    Public Property Bursary2 As Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property Bursary2Amt As Decimal
    ''' <summary>
    ''' Bursary1, Bursary2 and Remission may each be Nothing, but their paired amounts are plain
    ''' Decimals that stay zero unless they are set.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property Remission As Guid?
    <System.Runtime.Serialization.DataMember()>
    Public Property RemissionAmt As Decimal
    <System.Runtime.Serialization.DataMember()>
    Public Property GoodsValue As Decimal
    ''' <summary>
    ''' VATRate is Single while the money values are Decimal. In Visual Basic, multiplying a Decimal
    ''' by a Single gives a Single, so VAT arithmetic needs an explicit conversion to stay in
    ''' Decimal.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property VATRate As Single
    <System.Runtime.Serialization.DataMember()>
    Public Property VATValue As Decimal
    <System.Runtime.Serialization.DataMember()>
    Public Property Package As Guid?

End Class

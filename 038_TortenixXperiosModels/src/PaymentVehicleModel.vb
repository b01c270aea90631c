' Holds one payment record as serializable properties: the identifiers, card and provider details,
' fee and discount amounts, up to eleven further dated instalments with their schedule lines, a
' parallel set of Linked amounts, and a status code. The class has no methods, so every value is
' set and read by other code. The nested StatusEnum supplies the single-letter codes that Status
' is meant to hold.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Public Class PaymentVehicleModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' Guid.NewGuid runs once per instance created with New, so each new record gets its own key
    ''' unless the caller overwrites it.
    ''' </summary>
    <DataMember> Public Property PaymentVehicle As Guid = Guid.NewGuid
    ''' <summary>
    ''' DateTime.Now gives local time, not UTC, taken when the object is constructed.
    ''' </summary>
    <DataMember> Public Property PaymentDateTime As DateTime = DateTime.Now
    ''' <summary>
    ''' Guid.Empty is the default until the owning entity's key is assigned.
    ''' </summary>
    <DataMember> Public Property PaymentEntityID As Guid = Guid.Empty
    <DataMember> Public Property PaymentVehicleType As Integer = 0
    <DataMember> Public Property EventPaymentType As String = ""
    <DataMember> Public Property PaymentProvider As Integer = 0
    <DataMember> Public Property Fee As Decimal = 0.0
    <DataMember> Public Property Bursary1Amt As Decimal = 0.0
    <DataMember> Public Property Bursary2Amt As Decimal = 0.0
    <DataMember> Public Property DiscountCodeAmt As Decimal = 0.0
    <DataMember> Public Property GoodsValue As Decimal = 0.0
    <DataMember> Public Property VATValue As Decimal = 0.0
    <DataMember> Public Property PaidAmount As Decimal = 0.0
    <DataMember> Public Property CardFirstName As String = ""
    <DataMember> Public Property CardLastName As String = ""
    <DataMember> Public Property Provider As String = ""
    <DataMember> Public Property SecurityKey As String = ""
    <DataMember> Public Property AuthorisationCode As String = ""
    <DataMember> Public Property Last4Digits As String = ""
    <DataMember> Public Property CardType As String = ""
    <DataMember> Public Property Expires As String = ""
    <DataMember> Public Property PaymentTransactionRef As String = ""
    ''' <summary>
    ''' Nullable, so a record without a transaction keeps Nothing rather than Guid.Empty.
    ''' </summary>
    <DataMember> Public Property PaymentTransaction As Guid? = Nothing
    <DataMember> Public Property PaymentOptionNo As Integer = 0
    ''' <summary>
    ''' PaymentDate2 to PaymentDate12 pair by suffix with Payment2 to Payment12 and with
    ''' PaymentScheduleLine2 to PaymentScheduleLine12. Nothing in this class keeps them consistent
    ''' or enforces which slots are filled; an unused slot stays Nothing or 0.
    ''' </summary>
    <DataMember> Public Property PaymentDate2 As DateTime? = Nothing
    <DataMember> Public Property PaymentDate3 As DateTime? = Nothing
    <DataMember> Public Property PaymentDate4 As DateTime? = Nothing
    <DataMember> Public Property PaymentDate5 As DateTime? = Nothing
    <DataMember> Public Property PaymentDate6 As DateTime? = Nothing
    <DataMember> Public Property PaymentDate7 As DateTime? = Nothing
    <DataMember> Public Property PaymentDate8 As DateTime? = Nothing
    <DataMember> Public Property PaymentDate9 As DateTime? = Nothing
    <DataMember> Public Property PaymentDate10 As DateTime? = Nothing
    <DataMember> Public Property PaymentDate11 As DateTime? = Nothing
    <DataMember> Public Property PaymentDate12 As DateTime? = Nothing
    ''' <summary>
    ''' A zero amount cannot be told apart from an unused slot, so readers should check the matching
    ''' PaymentDate for Nothing.
    ''' </summary>
    <DataMember> Public Property Payment2 As Decimal = 0.0
    <DataMember> Public Property Payment3 As Decimal = 0.0
    <DataMember> Public Property Payment4 As Decimal = 0.0
    <DataMember> Public Property Payment5 As Decimal = 0.0
    <DataMember> Public Property Payment6 As Decimal = 0.0
    <DataMember> Public Property Payment7 As Decimal = 0.0
    <DataMember> Public Property Payment8 As Decimal = 0.0
    <DataMember> Public Property Payment9 As Decimal = 0.0
    <DataMember> Public Property Payment10 As Decimal = 0.0
    <DataMember> Public Property Payment11 As Decimal = 0.0
    <DataMember> Public Property Payment12 As Decimal = 0.0
    ''' <summary>
    ''' New records start as Failed ("F"), so a record counts as failed until other code sets a
    ''' later status. The property is a plain String, so any text can be stored, not only StatusEnum
    ''' codes.
    ''' </summary>
    <DataMember> Public Property Status As String = StatusEnum.Failed
    <DataMember> Public Property PaymentDueBy As DateTime? = Nothing
    <DataMember> Public Property AcademicYear As Guid? = Nothing
    <DataMember> Public Property ProcessedDate As DateTime? = Nothing
    <DataMember> Public Property NotificationSent As DateTime? = Nothing
    <DataMember> Public Property PaymentSchedule As Guid? = Nothing
    ''' <summary>
    ''' Unlike the dates and amounts, the schedule lines start at 1, so PaymentScheduleLine1 has no
    ''' PaymentDate1 or Payment1 partner in this class.
    ''' </summary>
    <DataMember> Public Property PaymentScheduleLine1 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine2 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine3 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine4 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine5 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine6 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine7 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine8 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine9 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine10 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine11 As Guid? = Nothing
    <DataMember> Public Property PaymentScheduleLine12 As Guid? = Nothing
    <DataMember> Public Property CalcDesc As String = ""
    <DataMember> Public Property LinkedHireCalcDesc As String = ""
    <DataMember> Public Property RemissionAmt As Decimal = 0.0
    <DataMember> Public Property SubsidyAmt As Decimal = 0.0
    <DataMember> Public Property SiblingDiscount As Decimal = 0.0
    <DataMember> Public Property MultiDiscount As Decimal = 0.0
    <DataMember> Public Property DepositAmt As Decimal = 0.0
    <DataMember> Public Property DeliveryAmt As Decimal = 0.0
    ''' <summary>
    ''' The Linked amounts mirror Fee through DeliveryAmt one for one. The last one is spelled
    ''' LinkedDeliveryAmount rather than LinkedDeliveryAmt, so code that maps the two sets by name
    ''' must handle it separately.
    ''' </summary>
    <DataMember> Public Property LinkedFee As Decimal = 0.0
    <DataMember> Public Property LinkedBursary1Amt As Decimal = 0.0
    <DataMember> Public Property LinkedBursary2Amt As Decimal = 0.0
    <DataMember> Public Property LinkedDiscountCodeAmt As Decimal = 0.0
    <DataMember> Public Property LinkedGoodsValue As Decimal = 0.0
    <DataMember> Public Property LinkedVATValue As Decimal = 0.0
    <DataMember> Public Property LinkedRemissionAmt As Decimal = 0.0
    <DataMember> Public Property LinkedSubsidyAmt As Decimal = 0.0
    <DataMember> Public Property LinkedSiblingDiscount As Decimal = 0.0
    <DataMember> Public Property LinkedMultiDiscount As Decimal = 0.0
    <DataMember> Public Property LinkedDepositAmt As Decimal = 0.0
    <DataMember> Public Property LinkedDeliveryAmount As Decimal = 0.0

#End Region

    ''' <summary>
    ''' Constants in a class rather than an Enum, so the values are Strings and compare directly
    ''' with Status. For example, Status = StatusEnum.Successful tests for "Z".
    ''' </summary>
    Public Class StatusEnum
        Public Const Failed As String = "F"
        Public Const PersistProviderData As String = "S"
        Public Const Created As String = "X"
        Public Const Confirmed As String = "Y"
        Public Const Successful As String = "Z"
    End Class

End Class

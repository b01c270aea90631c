' Holds one hire record as a flat set of properties, extending LKPupilActivityModel and meeting
' the ILKRowBaseModel contract of an Archive flag and a Guid ID. ID is not stored separately but
' is read through from HireID, so the two always agree. Nullable dates and Guids mark values that
' may be absent. Plain Decimal, Integer and Boolean members fall back to zero or False when never
' set.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKHireModel
    Inherits LKPupilActivityModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property HireID As Guid

    <DataMember()>
    Public Property AcceptedDate As Date?

    <DataMember()>
    Public Property Notes As String

    <DataMember()>
    Public Property AdditionalInformationXML As String

    <DataMember()>
    Public Property ResourceType As Guid?

    <DataMember()>
    Public Property Quantity As Integer

    <DataMember()>
    Public Property LeaveRequestNotificationDate As Date?

    <DataMember()>
    Public Property Subsidy As Guid?

    <DataMember()>
    Public Property DiscountDsc As String

    <DataMember()>
    Public Property Discount As Decimal

    <DataMember()>
    Public Property Narrative As String

    <DataMember()>
    Public Property Tags As String

    <DataMember()>
    Public Property LinkedHire As Boolean

    <DataMember()>
    Public Property ResourcesAssigned As Boolean

    <DataMember()>
    Public Property AcademicYear As Guid?

    ''' <summary>
    ''' Six separate nullable slots, one per term, rather than a collection, so code that walks the
    ''' terms must name each property in turn. Nothing means no invoice line ID is held for that
    ''' term.
    ''' </summary>
    <DataMember()>
    Public Property Term1InvoiceLineID As Guid?

    <DataMember()>
    Public Property Term2InvoiceLineID As Guid?

    <DataMember()>
    Public Property Term3InvoiceLineID As Guid?

    <DataMember()>
    Public Property Term4InvoiceLineID As Guid?

    <DataMember()>
    Public Property Term5InvoiceLineID As Guid?

    <DataMember()>
    Public Property Term6InvoiceLineID As Guid?

    <DataMember()>
    Public Property DeliveryOffered As Boolean

    <DataMember()>
    Public Property DeliveryRequired As Boolean

    <DataMember()>
    Public Property DepositRequired As Boolean

    <DataMember()>
    Public Property Individual As Boolean

    <DataMember()>
    Public Property DebtorFirstName As String

    <DataMember()>
    Public Property DebtorLastName As String

    <DataMember()>
    Public Property DebtorContactName As String

    <DataMember()>
    Public Property DebtorBlockAllCommunication As Boolean

    <DataMember()>
    Public Property ResourceGroupDsc As String

    <DataMember()>
    Public Property ServiceTypeDsc As String

    ''' <summary>
    ''' Stored as a Byte, so any category value placed here must fit in 0 to 255.
    ''' </summary>
    <DataMember()>
    Public Property ServiceTypeCategory As Byte

    <DataMember()>
    Public Property ProgressedTo As Guid?

    <DataMember()>
    Public Property ProgressedFrom As Guid?

    <DataMember()>
    Public Property ProgressedNotification As Date?

    <DataMember()>
    Public Property TuitionStatus As String

    ''' <summary>
    ''' Archive and ID carry no DataMember attribute, unlike the stored properties around them.
    ''' Archive is a plain settable flag that ILKRowBaseModel requires.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' Has no backing field: each read returns the current HireID, so assigning HireID changes ID
    ''' at once.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return HireID
        End Get
    End Property

    <DataMember()>
    Public Property DepositDate As Date?

    <DataMember()>
    Public Property DepositHeld As Decimal

    ''' <summary>
    ''' The hire's remission, subsidy, sibling discount and delivery amounts, as HireModel holds them.
    ''' </summary>
    <DataMember()>
    Public Property RemissionAmt As Decimal
    <DataMember()>
    Public Property SubsidyAmt As Decimal
    <DataMember()>
    Public Property SiblingDiscountType As String
    <DataMember()>
    Public Property SiblingDiscountValue As Single
    <DataMember()>
    Public Property SiblingDiscount As Decimal
    <DataMember()>
    Public Property DeliveryAmt As Decimal
    <DataMember()>
    Public Property DeliveryVATValue As Decimal
End Class

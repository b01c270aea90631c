' Exposes a hire as read-only columns over a settable LKHireModel. It inherits
' ILKPupilActivityViewModel, so an implementer supplies both models. Its debtor name and
' communication fields sit beside the inherited Debtor Guid? and the inherited FirstName, LastName
' and BlockAllCommunication.
Imports Tortenix.Xperios.Models
Imports System.Text.Json.Serialization

''' <summary>
''' Interface for the LKHire VIew Model
''' </summary>
Public Interface ILKHireViewModel
    Inherits ILKPupilActivityViewModel

    Property LKHireModel As LKHireModel

    ' Properties
    ReadOnly Property AcceptedDate As Date?

    ReadOnly Property Notes As String

    ReadOnly Property AdditionalInformationXML As String

    ''' <summary>
    ''' ResourceGroup is a required Guid, while ResourceType may be Nothing.
    ''' </summary>
    ReadOnly Property ResourceGroup As Guid

    ReadOnly Property ResourceType As Guid?

    ReadOnly Property Quantity As Integer

    ReadOnly Property LeaveRequestNotificationDate As Date?

    ReadOnly Property ActivityRate As Guid?

    ReadOnly Property Remission As Guid?

    ReadOnly Property Subsidy As Guid?

    ReadOnly Property DiscountDsc As String

    ReadOnly Property Discount As Decimal

    ReadOnly Property Narrative As String

    ReadOnly Property Tags As String

    ReadOnly Property LinkedHire As Boolean

    ReadOnly Property ResourcesAssigned As Boolean

    ReadOnly Property AcademicYear As Guid?

    ''' <summary>
    ''' These are the same six nullable per-term invoice line slots that ILKGroupMemberViewModel
    ''' exposes.
    ''' </summary>
    ReadOnly Property Term1InvoiceLineID As Guid?
    ReadOnly Property Term2InvoiceLineID As Guid?
    ReadOnly Property Term3InvoiceLineID As Guid?
    ReadOnly Property Term4InvoiceLineID As Guid?
    ReadOnly Property Term5InvoiceLineID As Guid?
    ReadOnly Property Term6InvoiceLineID As Guid?
    ReadOnly Property DeliveryOffered As Boolean

    ReadOnly Property DeliveryRequired As Boolean

    ReadOnly Property DepositRequired As Boolean

    ReadOnly Property Individual As Boolean

    ReadOnly Property DebtorFirstName As String

    ReadOnly Property DebtorLastName As String

    ReadOnly Property DebtorContactName As String

    ReadOnly Property DebtorBlockAllCommunication As Boolean


    ReadOnly Property ResourceGroupDsc As String

    ReadOnly Property ServiceTypeDsc As String

    ReadOnly Property ServiceTypeCategory As Byte

    ''' <summary>
    ''' ProgressedTo, ProgressedFrom and ProgressedNotification have the same names and types as on
    ''' ILKGroupMemberViewModel.
    ''' </summary>
    ReadOnly Property ProgressedTo As Guid?

    ReadOnly Property ProgressedFrom As Guid?

    ReadOnly Property ProgressedNotification As Date?

    ReadOnly Property TuitionStatus As String

    ReadOnly Property DepositDate As Date?

    ''' <summary>
    ''' DepositHeld is separate from the inherited DepositAmt. Both are Decimal, which stores
    ''' base-10 amounts such as 0.10 exactly.
    ''' </summary>
    ReadOnly Property DepositHeld As Decimal

End Interface

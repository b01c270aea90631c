' Declares a read-only purchase view backed by an LKPurchaseModel, which is the only writable
' member. Beside the identifiers it carries display values such as debtor names and the resource
' group and service type descriptions.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKPurchaseViewModel
    Inherits ILKBaseViewModel

    Property LKPurchaseModel As LKPurchaseModel

    ''' <summary>
    ''' The only non-nullable date here. The offer, finish and start dates below are nullable and
    ''' can each be empty on its own.
    ''' </summary>
    ReadOnly Property ApplicationDateTime As DateTime
    ReadOnly Property OfferDate As DateTime?
    ReadOnly Property FinishDate As DateTime?
    ReadOnly Property StartDate As DateTime?
    ReadOnly Property ServiceType As Guid
    ReadOnly Property Notes As String
    ReadOnly Property AdditionalInformationForm As Guid?
    ReadOnly Property AdditionalInformationXML As String
    ReadOnly Property ResourceGroup As Guid
    ReadOnly Property ResourceType As Guid?
    ReadOnly Property Quantity As Integer
    ReadOnly Property Booker As Guid?
    ReadOnly Property Debtor As Guid?
    ReadOnly Property ActivityRate As Guid?
    ReadOnly Property DiscountDsc As String
    ''' <summary>
    ''' Decimal, so the discount avoids binary floating-point rounding. DiscountDsc above is a
    ''' separate free-text string.
    ''' </summary>
    ReadOnly Property Discount As Decimal
    ReadOnly Property Narrative As String
    ReadOnly Property Status As String
    ReadOnly Property Tags As String
    ReadOnly Property PupilID As Guid?
    ReadOnly Property AcademicYear As Guid?
    ''' <summary>
    ''' Term1InvoiceLineID to Term6InvoiceLineID are six fixed nullable slots, and each can be
    ''' Nothing independently of the others.
    ''' </summary>
    ReadOnly Property Term1InvoiceLineID As Guid?
    ReadOnly Property Term2InvoiceLineID As Guid?
    ReadOnly Property Term3InvoiceLineID As Guid?
    ReadOnly Property Term4InvoiceLineID As Guid?
    ReadOnly Property Term5InvoiceLineID As Guid?
    ReadOnly Property Term6InvoiceLineID As Guid?
    ReadOnly Property DeliveryOffered As Boolean
    ReadOnly Property DeliveryRequired As Boolean
    ReadOnly Property VATCode As Guid
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property BlockAllCommunication As Boolean
    ReadOnly Property Individual As Boolean
    ReadOnly Property DebtorFirstName As String
    ReadOnly Property DebtorLastName As String
    ReadOnly Property DebtorContactName As String
    ReadOnly Property DebtorBlockAllCommunication As Boolean
    ReadOnly Property ResourceGroupDsc As String
    ReadOnly Property ServiceTypeDsc As String
    ''' <summary>
    ''' A Byte, so the value can only range from 0 to 255.
    ''' </summary>
    ReadOnly Property ServiceTypeCategory As Byte

End Interface

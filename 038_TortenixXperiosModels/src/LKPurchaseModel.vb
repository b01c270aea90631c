Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' One purchase of a school service, with its billing, discount, debtor and invoice links.
''' Quantity, Discount and ApplicationDateTime get no value in this class. A new instance holds 0, 0
''' and DateTime.MinValue until a caller sets them. ServiceType, ResourceGroup and VATCode are
''' non-nullable Guids, so they cannot be marked as unset. Booker, Debtor, ActivityRate, PupilID and
''' AcademicYear are nullable and may be Nothing. The six term invoice line links are independent
''' nullable Guids. Nothing for a term means no invoice line is linked for that term.
''' BlockAllCommunication is Boolean? and can be True, False or Nothing. DebtorBlockAllCommunication
''' is a plain Boolean and is False unless set. ServiceTypeCategory is a Byte, so it only holds
''' values from 0 to 255. Status is stored as free text, and this class does not check it against a
''' list.
''' </summary>
Public Class LKPurchaseModel : Inherits BaseModel
	Implements ILKRowBaseModel

    ''' <summary>
	'''Instance of Invoiced Purchase.
	''' </summary>
	<DataMember> Public Property PurchaseID As Guid
	''' <summary>
	'''Date of Application. Makes no material difference to the Service, is just lagging information. Defaults to current date which may not actually correspond with the date of application.
	''' </summary>
	<DataMember> Public Property ApplicationDateTime As DateTime
	''' <summary>
	'''Write only. Used to populate the proper Dates to Process.
	''' </summary>
	<DataMember> Public Property OfferDate As DateTime?
	''' <summary>
	'''Date of Completion. Made available because it can be used to do some provision [in templates] of Purchases that are booked for a length of time sometime in the future.
	''' </summary>
	<DataMember> Public Property FinishDate As DateTime?
	''' <summary>
	''' Write only. Used to populate the proper Dates to Process.
	''' </summary>
	<DataMember> Public Property StartDate As DateTime?
	''' <summary>
	'''Link to the Service Type of this Purchase.
	''' </summary>
	<DataMember> Public Property ServiceType As Guid
	''' <summary>
	'''Free text Notes that can be added to a Purchase.
	''' </summary>
	<DataMember> Public Property Notes As String
	''' <summary>
	'''Should a Purchase have an Activity [Additional Information] Form, the default Form Guid is stored here.
	''' </summary>
	<DataMember> Public Property AdditionalInformationForm As Guid?
	''' <summary>
	'''XML payload of the Form. Availability is only for completeness.
	''' </summary>
	<DataMember> Public Property AdditionalInformationXML As String
	''' <summary>
	'''Link to any nominal Resource Group that should be invoking this 'Who' may be invoiced for a use. For instance, "Activities".
	''' </summary>
	<DataMember> Public Property ResourceGroup As Guid
	''' <summary>
	'''Link to an association between an Resource Group and a particular Resource Type such as Activity and Cricket Match.
	''' </summary>
	<DataMember> Public Property ResourceType As Guid?
	''' <summary>
	'''Number of Units the Activity was used. If nothing set then defaults to 1.
	''' </summary>
	<DataMember> Public Property Quantity As Integer
	''' <summary>
	'''Link to the Syscolumn 'Who' at the time of Booking addition was salient.
	''' </summary>
	<DataMember> Public Property Booker As Guid?
	''' <summary>
	'''Link to the Debtor who is Invoiced for this Purchase.
	''' </summary>
	<DataMember> Public Property Debtor As Guid?
	''' <summary>
	'''Link to the current Activity Rate for the Debtor being Invoiced for the Purchase.
	''' </summary>
	<DataMember> Public Property ActivityRate As Guid?
	''' <summary>
	'''Description of the Discount
	''' </summary>
	<DataMember> Public Property DiscountDsc As String
	''' <summary>
	'''May be the original Discount at the time of creation. Is always editable. Has a different type to Activity.Discount
	''' </summary>
	<DataMember> Public Property Discount As Decimal
	''' <summary>
	'''Free Text. Naturally, contains a Pupil's name. Mostly used for Day to Day Coverage.
	''' </summary>
	<DataMember> Public Property Narrative As String
	''' <summary>
	'''Link to the Status of the Purchase
	''' </summary>
	<DataMember> Public Property Status As String
	''' <summary>
	'''Tags of a Purchase.
	''' </summary>
	<DataMember> Public Property Tags As String
	''' <summary>
	'''For a Purchase that offers, or requires, some sort of intervention directly towards development of a Pupil's Curriculum, the link through the Pupil to relevant information.
	''' </summary>
	<DataMember> Public Property PupilID As Guid?
	''' <summary>
	'''For a Purchase that offers, or requires, some sort of intervention directly towards development of a Pupil's Curriculum, the link through their Enrolment into the Cohort.
	''' </summary>
	<DataMember> Public Property AcademicYear As Guid?
	''' <summary>
	'''Link through to the Invoice Line. This is generated along with the Invoice itself.
	''' </summary>
	<DataMember> Public Property Term1InvoiceLineID As Guid?
	''' <summary>
	'''Link through to the Invoice Line. This is generated along with the Invoice itself.
	''' </summary>
	<DataMember> Public Property Term2InvoiceLineID As Guid?
	''' <summary>
	'''Link through to the Invoice Line. This is generated along with the Invoice itself.
	''' </summary>
	<DataMember> Public Property Term3InvoiceLineID As Guid?
	''' <summary>
	'''Link through to the Invoice Line. This is generated along with the Invoice itself.
	''' </summary>
	<DataMember> Public Property Term4InvoiceLineID As Guid?
	''' <summary>
	'''Link through to the Invoice Line. This is generated along with the Invoice itself.
	''' </summary>
	<DataMember> Public Property Term5InvoiceLineID As Guid?
	''' <summary>
	'''Link through to the Invoice Line. This is generated along with the Invoice itself.
	''' </summary>
	<DataMember> Public Property Term6InvoiceLineID As Guid?
	''' <summary>
	'''Does the Service offer delivery at additional Cost.
	''' </summary>
	<DataMember> Public Property DeliveryOffered As Boolean
	''' <summary>
	'''Does the Purchase include delivery of the delivery of an Order to the Debtor. This also 'excludes' the Debtor from it being a Sale for the purposes of VAT.
	''' </summary>
	<DataMember> Public Property DeliveryRequired As Boolean
	''' <summary>
	'''Link to the allowable VAT code for the service.
	''' </summary>
	<DataMember> Public Property VATCode As Guid
	''' <summary>
	'''The first name of the Pupil who is attending a Service offered by the School. May also be outside of School Hours Day Care. If a Pupil, at least the First Name is required.
	''' </summary>
	<DataMember> Public Property FirstName As String
	''' <summary>
	'''Surname of the Pupil. If a Pupil, at least the Last Name is required
	''' </summary>
	<DataMember> Public Property LastName As String
	''' <summary>
	'''If set True, all communications to this record are suppressed.
	''' </summary>
	<DataMember> Public Property BlockAllCommunication As Boolean?
	''' <summary>
	'''Yes means that the Who identifies as an Individual for commercial purposes such that they are not eligible for Tax Free Childcare.
	''' </summary>
	<DataMember> Public Property Individual As Boolean
	''' <summary>
	'''First Name of the Debtor
	''' </summary>
	<DataMember> Public Property DebtorFirstName As String
	''' <summary>
	'''Second Name of the Debtor
	''' </summary>
	<DataMember> Public Property DebtorLastName As String
	''' <summary>
	'''Given name of the primary contact of a Debtor.
	''' </summary>
	<DataMember> Public Property DebtorContactName As String
	''' <summary>
	'''If set True, all communications to the Debtor are suppressed.
	''' </summary>
	<DataMember> Public Property DebtorBlockAllCommunication As Boolean
	''' <summary>
	'''Resource Group of the Purchase
	''' </summary>
	<DataMember> Public Property ResourceGroupDsc As String
	''' <summary>
	'''Service Type of the Purchase
	''' </summary>
	<DataMember> Public Property ServiceTypeDsc As String
	''' <summary>
	'''Service Type Category
	''' </summary>
	<DataMember> Public Property ServiceTypeCategory As Byte
	''' <summary>
	'''Current archive state
	''' </summary>
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
	''' <summary>
	'''Instance of Invoiced Purchase.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			' ID is the purchase key itself and has no setter. It always matches PurchaseID, so
			' two records with the same PurchaseID share one list key.
			Return PurchaseID
		End Get
	End Property
End Class

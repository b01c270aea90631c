' Defines the shared shape of a pupil's booking on an activity. It adds to IBaseModel the linked
' records, dates, delegate quantities, bursary amounts, invoice references, leave and change
' request details and descriptive names. The interface declares only properties, so any ordering
' or validation belongs to its implementers.
Imports Tortenix.Xperios.Core

Public Interface IPupilActivityModel
    Inherits IBaseModel
#Region "Properties"
    Property ActivityRate As Guid?
    Property PupilID As Guid?
    Property Debtor As Guid?
    Property Booker As Guid?
    Property Status As String
    Property StartDate As Date?
    Property FinishDate As Date?
    Property LeaveRequestNotificationDate As Date?
    Property LeaveRequestDate As Date?
    Property LeaveRequestInfo As String
    Property LeaveReasonInfo As String
    Property LeaveReason As Guid?
    Property Subject As Guid?
    ''' <summary>
    ''' Unlike StartDate and FinishDate this is not nullable, so an implementer always returns a
    ''' Date, which is the type's default if it was never set.
    ''' </summary>
    Property ApplicationDateTime As Date
    Property ApplicationRef As String
    Property LeadDelegateQty As Integer
    Property DelegateQty As Integer
    Property DelegateType1Qty As Integer
    Property DelegateType2Qty As Integer
    Property DelegateType3Qty As Integer
    Property DelegateType4Qty As Integer
    Property DiscountCodeID As Guid?
    Property Bursary1 As Guid?
    Property Bursary2 As Guid?
    Property DepositBursary1Amt As Decimal 
    Property DepositBursary2Amt As Decimal 
    Property DepositInvoiceTransID As Guid?
    Property Bursary1Amt As Decimal 
    Property Bursary2Amt As Decimal 
    Property DeliveryRequired As Boolean
    Property InvoiceTransID As Guid?
    Property InterestSource As Guid? 
    Property AdditionalInformationForm As Guid?
    ''' <summary>
    ''' AdditionalInformationXML, Experience and Reason each come with _Modified, _Read and _Reading
    ''' Boolean flags, which an implementer must expose alongside the value.
    ''' </summary>
    Property AdditionalInformationXML As String
    Property AdditionalInformationXML_Modified As Boolean
    Property AdditionalInformationXML_Read As Boolean
    Property AdditionalInformationXML_Reading As Boolean
    Property OfferDate As Date?
    Property InviteDate As Date?
    Property Experience As String
    Property Experience_Modified As Boolean
    Property Experience_Read As Boolean
    Property Experience_Reading As Boolean
    Property Reason As String
    Property Reason_Modified As Boolean
    Property Reason_Read As Boolean
    Property Reason_Reading As Boolean
    Property ChangeRequestDate As Date?
    Property ChangeRequestInfo As String
    Property Tags As String
    Property ExamBoardGrade As Guid?
    Property ExamCentre As Guid?
    Property TeacherID As Guid?
    Property Remission As Guid?
    Property Subsidy As Guid?
    Property Discount As Decimal
    Property DiscountDsc As String
    Property VATCode As Guid?
    Property CentreID As Guid?
    Property ResourceGroup As Guid?
    Property ServiceType As Guid?
    Property VenueID As Guid? 'Venue
    Property ActivityPlan As Guid?
    Property StudyItemDsc As String
    Property ActivityPlanDsc As String
    Property FirstName As String
    Property LastName As String
    Property VenueContactName As String
    Property BlockAllCommunication As Boolean
    ''' <summary>
    ''' Declared as Integer, whereas IDiariseInfo types the same name as
    ''' ServiceTypeModel.ServiceTypeCategoryEnum, so moving a value between them needs a conversion.
    ''' </summary>
    Property ServiceTypeCategory As Integer
    Property DOB As Date?
    Property SchoolYearOffset As Integer
    ''' <summary>
    ''' There are six fixed per-term invoice line slots, so only terms one to six can each hold a
    ''' linked line.
    ''' </summary>
    Property Term1InvoiceLineID As Guid?
    Property Term2InvoiceLineID As Guid?
    Property Term3InvoiceLineID As Guid?
    Property Term4InvoiceLineID As Guid?
    Property Term5InvoiceLineID As Guid?
    Property Term6InvoiceLineID As Guid?
#End Region

End Interface

' Data-carrying models for event pupil list query results: consent answers given by a pupil or by
' a debtor, a pupil's school, and a wide finance row per delegate. Every class inherits
' BIQueryBaseModel and marks each property as a DataMember. All four share an EventDelegate Guid
' property. The finance row also owns two child lists, for payment schedule lines and
' transactions.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core


#Region "Finance"

''' <summary>
''' One consent answer given by the pupil; by default ConsentGiven is False and ConsentDate is
''' Nothing, so an unfilled row reads as no consent with no date.
''' </summary>
Public Class BIQuery_EventPupilListDetail_PupilConsent_Model
  Inherits BIQueryBaseModel

#Region "Client Fields"

  ''' <summary>
  ''' Guid.NewGuid runs for each new instance, so an unassigned row holds a random key that will not
  ''' equal any other row's key.
  ''' </summary>
  <DataMember>
  Public Property EventDelegate As Guid = Guid.NewGuid
  <DataMember>
  Public Property ConsentDate As Date? = Nothing
  <DataMember>
  Public Property ConsentGiven As Boolean = False
  <DataMember>
  Public Property ConsentQuestionDsc As String = ""
#End Region

End Class


''' <summary>
''' Same members as the pupil consent model but a separate type, so debtor answers cannot be passed
''' where pupil answers are expected.
''' </summary>
Public Class BIQuery_EventPupilListDetail_DebtorConsent_Model
  Inherits BIQueryBaseModel

#Region "Client Fields"

  <DataMember>
  Public Property EventDelegate As Guid = Guid.NewGuid
  <DataMember>
  Public Property ConsentDate As Date? = Nothing
  <DataMember>
  Public Property ConsentGiven As Boolean = False
  <DataMember>
  Public Property ConsentQuestionDsc As String = ""
#End Region

End Class


Public Class BIQuery_EventPupilListDetail_PupilSchool_Model
  Inherits BIQueryBaseModel

#Region "Client Fields"

  <DataMember>
  Public Property EventDelegate As Guid = Guid.NewGuid
  ''' <summary>
  ''' Date.Now is read when each instance is built, so an unset StartDate shows creation time rather
  ''' than an empty value.
  ''' </summary>
  <DataMember>
  Public Property StartDate As Date = Date.Now
  ''' <summary>
  ''' Defaults to Nothing rather than "" as most strings here do, so readers must handle a null
  ''' name.
  ''' </summary>
  <DataMember>
  Public Property SchoolName As String = Nothing
#End Region

End Class


''' <summary>
''' Flat finance row for one delegate, combining event, pupil, debtor, invoice and payment schedule
''' figures.
''' </summary>
Public Class BIQuery_EventPupilListFinanceModel
  Inherits BIQueryBaseModel

#Region "Client Fields"

  <DataMember>
  Public Property EventDelegate As Guid = Guid.NewGuid
  <DataMember>
  Public Property EventDsc As String = ""
  <DataMember>
  Public Property EventCode As String = ""
  <DataMember>
  Public Property ApplicationDateTime As Date = Date.Now
  <DataMember>
  Public Property StartDate As Date = Date.Now
  <DataMember>
  Public Property EndDate As Date = Date.Now
  <DataMember>
  Public Property LedgerCodeDsc As String = ""
  <DataMember>
  Public Property LedgerCodeRef As String = ""
  <DataMember>
  Public Property DepartmentDsc As String = ""
  <DataMember>
  Public Property ApplicationRef As String = ""
  <DataMember>
  Public Property FirstName As String = ""
  <DataMember>
  Public Property LastName As String = ""
  <DataMember>
  Public Property DOB As Date? = Nothing
  <DataMember>
  Public Property AddressLine1 As String = ""
  <DataMember>
  Public Property AddressLine2 As String = ""
  <DataMember>
  Public Property Town As String = ""
  <DataMember>
  Public Property County As String = ""
  <DataMember>
  Public Property PostCode As String = ""
  <DataMember>
  Public Property Email As String = ""
  <DataMember>
  Public Property DebtorTitle As String = ""
  <DataMember>
  Public Property DebtorFirstName As String = ""
  <DataMember>
  Public Property DebtorLastName As String = ""
  <DataMember>
  Public Property DebtorEmail As String = ""

  <DataMember>
  Public Property Fee As Decimal = 0.0
  ''' <summary>
  ''' Nullable with no default, so a missing year or age stays Nothing instead of showing as zero.
  ''' </summary>
  <DataMember>
  Public Property PupilSchoolYear As Integer?
  <DataMember>
  Public Property PupilSchoolYearDsc As String
  <DataMember>
  Public Property Age As Integer?
  <DataMember>
  Public Property Status As String = ""
  <DataMember>
  Public Property DiscountCodeAmt As Decimal = 0.0
  <DataMember>
  Public Property DepositDiscountCodeAmt As Decimal = 0.0
  <DataMember>
  Public Property Description As String
  <DataMember>
  Public Property InEvent As Integer = 0
  <DataMember>
  Public Property DiscountCodeDsc As String = ""
  ''' <summary>
  ''' The deposit invoice number is nullable while InvNo defaults to 0, so "no invoice" is Nothing
  ''' for deposits but 0 for the main invoice.
  ''' </summary>
  <DataMember>
  Public Property DepositInvNo As Integer?
  <DataMember>
  Public Property DepositInvValue As Decimal = 0.0
  <DataMember>
  Public Property DepositInvOutstanding As Decimal?
  <DataMember>
  Public Property InvNo As Integer = 0
  <DataMember>
  Public Property InvValue As Decimal = 0.0
  <DataMember>
  Public Property InvOutstanding As Decimal?
  <DataMember>
  Public Property PaymentSchedule As Guid?
  <DataMember>
  Public Property PaymentScheduleStatus As String
  <DataMember>
  Public Property ScheduledPaymentsTotal As Decimal = 0.0
  <DataMember>
  Public Property ScheduledPayments As Decimal = 0.0
  ''' <summary>
  ''' Both lists are created with each instance, so a newly built row starts with empty lists rather
  ''' than Nothing.
  ''' </summary>
  <DataMember>
  Public Property BIQuery_EventPupilListFinance_PaymentScheduleLineModelList As New List(Of BIQuery_EventPupilListFinance_PaymentScheduleLineModel)
  <DataMember>
  Public Property BIQuery_EventPupilListFinance_TransactionsModelList As New List(Of BIQuery_EventPupilListFinance_TransactionsModel)

#End Region

End Class

#End Region

' Defines three serializable data-holder classes, all derived from BIQueryBaseModel, that carry a
' study member's finance data: payment schedule rows, debtors ledger transactions, and one summary
' record with header, cost, student, debtor and exam figures. They have no methods and share no
' state, and the only field they have in common is the StudyMember Guid. Each property is marked
' DataMember for data contract serialization, and its default comes from a property initializer
' that runs when an instance is constructed.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Holds one row of the payment schedule grid for a study member.
''' </summary>
Public Class BIQuery_StudyPupilListFinance_StudyMemberModel
  Inherits BIQueryBaseModel


#Region "Dock Fill Schedule Grid"

  <DataMember()>
  Public Property StudyMember As Guid = Guid.NewGuid                                      'mem           IDS_StudyMemberId

  <DataMember()>
  Public Property PaymentSchedule As Guid = Guid.Empty                                   'DDplanId     IDS_PaymentScheduleId
  <DataMember()>
  Public Property DueDate As Date = Date.Now                                             'DDDueDate
  <DataMember()>
  Public Property ScheduleDate As Date = Date.Now                                        'DDScheduleDate
  <DataMember()>
  Public Property ProcessDate As Date? = Nothing                                         'DDProcessDate
  <DataMember()>
  Public Property Amount As Decimal = Decimal.Zero                                       'DDPayAmount
  <DataMember()>
  Public Property Status As String = ""                                                  'DDStatus
  <DataMember()>
  Public Property Description As String = Nothing
  <DataMember()>
  Public Property Notes As String = ""                                                   'DDInfo
  <DataMember()>
  Public Property Attempts As Byte = 0                                                   'DDAttempts
  <DataMember()>
  Public Property Last4Digits As String = ""                                             'DDLast4Digits
  <DataMember()>
  Public Property CardType As String = ""                                                'DDCardType
  <DataMember()>
  Public Property Expires As String = ""                                                 'DDExpires

  <DataMember()>
  Public Property PaymentScheduleStatusDescription As String = ""                                         'DDStatusDesc

#End Region

End Class

''' <summary>
''' Holds one transaction row of the debtors ledger grid.
''' </summary>
Public Class BIQuery_StudyPupilListFinance_DebtorsLedgerModel
  Inherits BIQueryBaseModel

#Region "Dock Debtors Ledger Grid"

  <DataMember()>
  Public Property StudyMember As Guid = Guid.NewGuid                                      'inv           IDS_StudyMemberId
  <DataMember()>
  Public Property TransTypeAbbr As String = Nothing                                       'InvTypeAbb
  <DataMember()>
  Public Property TransNo As Integer = 0                                                  'InvNo
  <DataMember()>
  Public Property TransDate As Date = Date.Now                                            'InvDate
  <DataMember()>
  Public Property TransValue As Decimal? = Nothing                                        'CardPayAmount
  <DataMember()>
  Public Property CardTransRef As String = ""                                             'CardPayRef
  <DataMember()>
  Public Property Last4Digits As String = ""                                              'CardLast4Digits
  <DataMember()>
  Public Property CardType As String = ""                                                 'CardType
  <DataMember()>
  Public Property Expires As String = ""                                                  'CardExpiry
  <DataMember()>
  Public Property Narrative As String = Nothing                                          'InvNarr

#End Region

End Class

''' <summary>
''' Holds a single summary record that combines header, cost, student, debtor and exam-tab fields.
''' </summary>
Public Class BIQuery_StudyPupilListFinanceSummaryModel
  Inherits BIQueryBaseModel

#Region "Dock Summary Tab"

#Region "Summary Header"
  <DataMember()>
  Public Property StudyMember As Guid = Guid.NewGuid
  <DataMember()>
  Public Property StudyDsc As String = ""
  <DataMember()>
  Public Property StudyCode As String = ""
  <DataMember()>
  Public Property StartDate As Date = Date.Now
  <DataMember()>
  Public Property EndDate As Date = Date.Now
  <DataMember()>
  Public Property LedgerCodeDsc As String = ""
  <DataMember()>
  Public Property LedgerCodeRef As String = ""
  <DataMember()>
  Public Property DepartmentDsc As String = ""
  <DataMember()>
  Public Property ApplicationRef As String = ""
#End Region


  ''' <summary>
  ''' The class computes no totals, so any relation between Cost, the bursaries, OtherDiscount,
  ''' GoodsValue and VATValue comes from whoever fills them.
  ''' </summary>
  <DataMember()>
  Public Property Cost As Decimal = Decimal.Zero
  <DataMember()>
  Public Property Bursary1Amt As Decimal = Decimal.Zero
  <DataMember()>
  Public Property Bursary2Amt As Decimal = Decimal.Zero
  <DataMember()>
  Public Property OtherDiscountDsc As String = ""
  <DataMember()>
  Public Property OtherDiscount As Decimal = Decimal.Zero
  <DataMember()>
  Public Property GoodsValue As Decimal = Decimal.Zero
  <DataMember()>
  Public Property VATValue As Decimal = Decimal.Zero

#Region "Student Information"

  <DataMember()>
  Public Property StudyItemDsc As String = ""
  <DataMember()>
  Public Property FirstName As String = ""
  <DataMember()>
  Public Property LastName As String = ""
  ''' <summary>
  ''' Nullable, so an unknown birth date stays Nothing instead of defaulting to the current date.
  ''' </summary>
  <DataMember()>
  Public Property DOB As Date? = Nothing
  <DataMember()>
  Public Property AddressLine1 As String = ""
  <DataMember()>
  Public Property AddressLine2 As String = ""
  <DataMember()>
  Public Property Town As String = ""
  <DataMember()>
  Public Property County As String = ""
  <DataMember()>
  Public Property PostCode As String = ""
  <DataMember()>
  Public Property Email As String = ""
#End Region

#Region "Debtor Information"

  <DataMember()>
  Public Property DebtorTitle As String = ""
  <DataMember()>
  Public Property DebtorFirstName As String = ""
  <DataMember()>
  Public Property DebtorLastName As String = ""
  <DataMember()>
  Public Property DebtorEmail As String = ""

  <DataMember()>
  Public Property Narrative As String = ""
#End Region

#End Region

#Region "Dock Exams Tab"

  <DataMember()>
  Public Property Status As String = ""
  <DataMember()>
  Public Property Description As String = Nothing
  <DataMember()>
  Public Property InStudy As Integer = 0
  <DataMember()>
  Public Property InvNo As Integer = 0
  <DataMember()>
  Public Property InvValue As Decimal = Decimal.Zero
  <DataMember()>
  Public Property InvOutstanding As Decimal? = Nothing
  <DataMember()>
  Public Property PaymentSchedule As Guid? = Nothing

  <DataMember()>
  Public Property PaymentScheduleStatus As String = Nothing

  ''' <summary>
  ''' Nothing ties this value to ScheduledPayments, and both start at zero.
  ''' </summary>
  <DataMember()>
  Public Property ScheduledPaymentsTotal As Decimal = Decimal.Zero
  <DataMember()>
  Public Property ScheduledPayments As Decimal = Decimal.Zero

#End Region


End Class

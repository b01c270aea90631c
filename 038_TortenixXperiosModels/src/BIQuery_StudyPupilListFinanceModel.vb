' Holds one row of a pupil-list finance query for a study member. The row flattens study details,
' ledger and department codes, item pricing and discounts, pupil name and address, and debtor
' contact fields. It also carries invoice and payment-schedule figures. Two lists carry child rows
' of study member and debtors ledger data alongside the flat fields. The class only holds values,
' so every figure is whatever the filling code supplies.
Imports System.Runtime.Serialization

Public Class BIQuery_StudyPupilListFinanceModel
    Inherits Tortenix.Xperios.Core.BIQueryBaseModel


    <DataMember()>
    Public Property StudyMember As Guid = Guid.NewGuid()

    <DataMember()>
    Public Property StudyDsc As String = ""

    <DataMember()>
    Public Property StudyCode As String = ""

    <DataMember()>
    Public Property StartDate As DateTime = DateTime.Now

    <DataMember()>
    Public Property EndDate As DateTime = DateTime.Now

    <DataMember()>
    Public Property LedgerCodeDsc As String = ""

    <DataMember()>
    Public Property LedgerCodeRef As String = ""

    <DataMember()>
    Public Property DepartmentDsc As String = ""

    <DataMember()>
    Public Property ApplicationRef As String = ""

    <DataMember()>
    Public Property Cost As Decimal = 0

    <DataMember()>
    Public Property Bursary1Amt As Decimal = 0

    <DataMember()>
    Public Property Bursary2Amt As Decimal = 0

    <DataMember()>
    Public Property OtherDiscountDsc As String = ""

    <DataMember()>
    Public Property OtherDiscount As Decimal = 0

    <DataMember()>
    Public Property GoodsValue As Decimal = 0

    <DataMember()>
    Public Property VATValue As Decimal = 0

    <DataMember()>
    Public Property StudyItemDsc As String = ""

    <DataMember()>
    Public Property FirstName As String = ""

    <DataMember()>
    Public Property LastName As String = ""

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

    <DataMember()>
    Public Property Status As String = ""

    <DataMember()>
    Public Property Description As String = Nothing

    <DataMember()>
    Public Property InStudy As Integer = 0

    <DataMember()>
    Public Property InvNo As Integer = 0

    <DataMember()>
    Public Property InvValue As Decimal = 0

    <DataMember()>
    Public Property InvOutstanding As Decimal? = Nothing

    <DataMember()>
    Public Property PaymentSchedule As Guid? = Nothing

    <DataMember()>
    Public Property PaymentScheduleStatus As String = Nothing

    <DataMember()>
    Public Property ScheduledPaymentsTotal As Decimal = 0

    <DataMember()>
    Public Property ScheduledPayments As Decimal = 0

    <DataMember()>
    Public Property BIQuery_StudyPupilListFinance_StudyMemberModelList As New List(Of BIQuery_StudyPupilListFinance_StudyMemberModel)()

    <DataMember()>
    Public Property BIQuery_StudyPupilListFinance_DebtorsLedgerModelList As New List(Of BIQuery_StudyPupilListFinance_DebtorsLedgerModel)()
End Class

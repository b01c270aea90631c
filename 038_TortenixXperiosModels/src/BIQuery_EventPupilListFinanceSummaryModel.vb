''' <summary>
''' Holds one row of a business-intelligence result about a participant in an event, combining event
''' details, pupil and address data, debtor contact details, and the fee, discount, deposit-invoice,
''' invoice and payment-schedule figures. It adds only properties to its base model and has no logic
''' of its own. Every property is marked as a data member so that it can be serialized. It has the
''' same EventDelegate property as the schedule-line and transaction row classes, and a nullable
''' PaymentSchedule key of the same name as the schedule-line class.
''' </summary>
Public Class BIQuery_EventPupilListFinanceSummaryModel
    Inherits Tortenix.Xperios.Core.BIQueryBaseModel
    <System.Runtime.Serialization.DataMember()> _
    Public Property EventDelegate As System.Guid = System.Guid.NewGuid()
    <System.Runtime.Serialization.DataMember()> _
    Public Property EventDsc As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property EventCode As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property ApplicationDateTime As DateTime = DateTime.Now
    <System.Runtime.Serialization.DataMember()> _
    Public Property StartDate As DateTime = DateTime.Now
    <System.Runtime.Serialization.DataMember()> _
    Public Property EndDate As DateTime = DateTime.Now
    <System.Runtime.Serialization.DataMember()> _
    Public Property LedgerCodeDsc As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property LedgerCodeRef As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property DepartmentDsc As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property ApplicationRef As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property FirstName As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property LastName As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property DOB As Nullable(Of DateTime) = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property AddressLine1 As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property AddressLine2 As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property Town As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property County As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property PostCode As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property Email As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property DebtorTitle As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property DebtorFirstName As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property DebtorLastName As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property DebtorEmail As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property Fee As Decimal = 0D
    <System.Runtime.Serialization.DataMember()> _
    Public Property PupilSchoolYear As Nullable(Of Integer) = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property PupilSchoolYearDsc As String = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property Age As Nullable(Of Integer) = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property Status As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property DiscountCodeAmt As Decimal = 0D
    <System.Runtime.Serialization.DataMember()> _
    Public Property DepositDiscountCodeAmt As Decimal = 0D
    <System.Runtime.Serialization.DataMember()> _
    Public Property Description As String = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property InEvent As Integer = 0
    <System.Runtime.Serialization.DataMember()> _
    Public Property DiscountCodeDsc As String = ""
    <System.Runtime.Serialization.DataMember()> _
    Public Property DepositInvNo As Nullable(Of Integer) = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property DepositInvValue As Decimal = 0D
    <System.Runtime.Serialization.DataMember()> _
    Public Property DepositInvOutstanding As Nullable(Of Decimal) = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property InvNo As Integer = 0
    <System.Runtime.Serialization.DataMember()> _
    Public Property InvValue As Decimal = 0D
    <System.Runtime.Serialization.DataMember()> _
    Public Property InvOutstanding As Nullable(Of Decimal) = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property PaymentSchedule As Nullable(Of System.Guid) = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property PaymentScheduleStatus As String = Nothing
    <System.Runtime.Serialization.DataMember()> _
    Public Property ScheduledPaymentsTotal As Decimal = 0D
    <System.Runtime.Serialization.DataMember()> _
    Public Property ScheduledPayments As Decimal = 0D

End Class

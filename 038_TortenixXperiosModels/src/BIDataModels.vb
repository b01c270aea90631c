' Holds flat result rows for two BI queries: one counts delegates per exam session, the other
' lists each pupil on an event with address, debtor, fee and school details. Both inherit
' BIQueryBaseModel and carry no logic; every property is tagged DataMember for data-contract
' serialization.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class BIQuery_ExamSessionPupilAnalysisModel
    Inherits BIQueryBaseModel

    <DataMember>
    Property ExamSessionDsc As String = ""

    <DataMember>
    Property ExamSessionCode As String = ""

    <DataMember>
    Property StartDate As Date = Date.Now

    <DataMember>
    Property EndDate As Date = Date.Now

    <DataMember>
    Property LedgerCodeDsc As String = ""

    <DataMember>
    Property LedgerCodeRef As String = ""

    <DataMember>
    Property NoOfDelegates As Integer = 0
    <DataMember>
    Property NoOfDelegatesCancelled As Integer = 0
    <DataMember>
    Property NoOfDelegatesModificationRequested As Integer = 0
    <DataMember>
    Property NoOfDelegatesCancelRequested As Integer = 0

End Class

Public Class BIQuery_EventPupilListSummaryModel
    Inherits BIQueryBaseModel

    <DataMember>
    Property EventDsc As String = ""
    <DataMember>
    Property EventCode As String = ""
    <DataMember>
    Property DelegateStartDate As Date = Date.Now
    <DataMember>
    Property StartDate As Date = Date.Now

    <DataMember>
    Property EndDate As Date = Date.Now
    <DataMember>
    Property LedgerCodeDsc As String = ""
    <DataMember>
    Property LedgerCodeRef As String = ""

    'Pupil
    <DataMember>
    Property FirstName As String = ""
    ''' <summary>
    ''' Delegates Lastname
    ''' </summary>
    ''' <returns>String</returns>
    <DataMember>
    Property LastName As String = ""

    <DataMember>
    Property DOB As Date?

    <DataMember>
    Property AddressLine1 As String = ""
    <DataMember>
    Property AddressLine2 As String = ""
    <DataMember>
    Property Town As String = ""
    <DataMember>
    Property County As String = ""
    <DataMember>
    Property PostCode As String = ""
    <DataMember>
    Property Email As String = ""

    <DataMember>
    Property DebtorTitle As String = ""

    <DataMember>
    Property DebtorFirstName As String = ""

    <DataMember>
    Property DebtorLastName As String = ""

    <DataMember>
    Property DebtorEmail As String = ""


    <DataMember>
    Property Fee As Decimal = 0
    <DataMember>
    Property StatusDsc As String

    <DataMember>
    Property Age As Integer?
    <DataMember>
    Property PupilSchoolYear As Integer?
    <DataMember>
    Property PupilSchoolYearDsc As String
    <DataMember>
    Property CourseYearGroupDsc As String
    <DataMember>
    Property SchoolID As Guid?
    <DataMember>
    Property SchoolName As String
    <DataMember>
    Property SchoolStartDate As Date?
    <DataMember>
    Property LocalAuthorityDsc As String


End Class

' Holds one row of a BI query result that joins an exam session with a pupil entered for it. The
' row also carries the pupil's address, debtor contact fields, a fee and status, year-group
' details and school details. It extends BIQueryBaseModel with auto properties marked for data
' contract serialization and contains no logic, so every value comes from the code that fills the
' row.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class BIQuery_ExamSessionPupilListSummaryModel
    Inherits BIQueryBaseModel

    <DataMember()>
    Public Property ExamSessionDsc As String = ""

    <DataMember()>
    Public Property ExamSessionCode As String = ""

    <DataMember()>
    Public Property StartDate As DateTime = DateTime.Now

    <DataMember()>
    Public Property EndDate As DateTime = DateTime.Now

    <DataMember()>
    Public Property LedgerCodeDsc As String = ""

    <DataMember()>
    Public Property LedgerCodeRef As String = ""

    <DataMember()>
    Public Property FirstName As String = ""

    <DataMember()>
    Public Property LastName As String = ""

    ''' <summary>
    ''' DOB is nullable with no default, so an absent birth date stays Nothing rather than a
    ''' placeholder date.
    ''' </summary>
    <DataMember()>
    Public Property DOB As DateTime?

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
    Public Property Fee As Decimal = 0.00

    <DataMember()>
    Public Property Status As String = ""

    ''' <summary>
    ''' The text fields above start as empty strings, but this one and the later description and
    ''' name fields start as Nothing, so consumers must handle both empty and null text.
    ''' </summary>
    <DataMember()>
    Public Property StatusDsc As String = Nothing

    ''' <summary>
    ''' Age and PupilSchoolYear are nullable, so a missing value stays distinct from zero.
    ''' </summary>
    <DataMember()>
    Public Property Age As Integer?

    <DataMember()>
    Public Property PupilSchoolYear As Integer?

    <DataMember()>
    Public Property PupilSchoolYearDsc As String = Nothing

    <DataMember()>
    Public Property CourseYearGroupDsc As String = Nothing

    <DataMember()>
    Public Property SchoolID As Guid?

    <DataMember()>
    Public Property SchoolName As String = Nothing

    <DataMember()>
    Public Property SchoolStartDate As DateTime?

    <DataMember()>
    Public Property LocalAuthorityDsc As String = Nothing

End Class

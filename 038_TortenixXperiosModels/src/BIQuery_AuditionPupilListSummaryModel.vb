' Flat summary row for an audition pupil list query, with one row per audition applicant. It
' combines audition dates, the reconciliation ledger code, applicant name and address, debtor,
' fee, status, note text with its flags, pupil age and school year, and school details. Most
' strings start empty and numbers start at zero, while values that may be absent are Nullable.
' Applicant item rows belong to each summary through a list that is created at construction.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>Summary Audition Pupil List Information Query Model</summary>
Public Class BIQuery_AuditionPupilListSummaryModel
    Inherits BIQueryBaseModel

    ''' <summary>
    ''' Holds a new random Guid per instance until the real applicant key is assigned.
    ''' </summary>
    <DataMember()>
    Public Property AuditionApplicant() As Guid = Guid.NewGuid()

    <DataMember()>
    Public Property AuditionDsc() As String = ""

    <DataMember()>
    Public Property AuditionCode() As String = ""

    ''' <summary>
    ''' Both dates default to construction time, with EndDate evaluated after StartDate, so an
    ''' unassigned pair gives a span of zero or nearly zero.
    ''' </summary>
    <DataMember()>
    Public Property StartDate() As Date = Date.Now()

    <DataMember()>
    Public Property EndDate() As Date = Date.Now()

    'Reconcilliation Ledger Code

    <DataMember()>
    Public Property LedgerCodeDsc() As String = ""

    <DataMember()>
    Public Property LedgerCodeRef() As String = ""

    'Applicant

    <DataMember()>
    Public Property FirstName() As String = ""

    <DataMember()>
    Public Property LastName() As String = ""

    <DataMember()>
    Public Property DOB() As Nullable(Of Date)

    ' Pupil Address
    <DataMember()>
    Public Property AddressLine1() As String = ""

    <DataMember()>
    Public Property AddressLine2() As String = ""

    <DataMember()>
    Public Property Town() As String = ""

    <DataMember()>
    Public Property County() As String = ""

    <DataMember()>
    Public Property PostCode() As String = ""

    <DataMember()>
    Public Property Email() As String = ""

    'Debtor

    <DataMember()>
    Public Property DebtorTitle() As String = ""

    <DataMember()>
    Public Property DebtorFirstName() As String = ""

    <DataMember()>
    Public Property DebtorLastName() As String = ""

    <DataMember()>
    Public Property DebtorEmail() As String = ""

    'AuditionApplicant

    <DataMember()>
    Public Property Fee() As Decimal = 0D

    'AuditionApplicantStatusItem

    <DataMember()>
    Public Property StatusDsc() As String

    ' AuditionApplicantNote 

    <DataMember()>
    Public Property Experience() As String = ""

    <DataMember()>
    Public Property Experience_Modified() As Boolean = False

    <DataMember()>
    Public Property Experience_Read() As Boolean = False

    <DataMember()>
    Public Property Experience_Reading() As Boolean = False

    <DataMember()>
    Public Property Reason() As String = ""

    <DataMember()>
    Public Property Reason_Modified() As Boolean = False

    <DataMember()>
    Public Property Reason_Read() As Boolean = False

    <DataMember()>
    Public Property Reason_Reading() As Boolean = False

    'AuditionApplicantPupil

    <DataMember()>
    Public Property Age() As Nullable(Of Integer)

    <DataMember()>
    Public Property PupilSchoolYear() As Nullable(Of Integer)

    <DataMember()>
    Public Property PupilSchoolYearDsc() As String

    <DataMember()>
    Public Property CourseYearGroupDsc() As String

    'Pupil School

    <DataMember()>
    Public Property SchoolID() As Nullable(Of Guid)

    <DataMember()>
    Public Property SchoolName() As String

    <DataMember()>
    Public Property SchoolStartDate() As Nullable(Of Date)

    '''<Summary> The Object model for the AuditionApplicantItem Item </Summary>*
    <DataMember()>
    Public Property BIQuery_AuditionPupilListSummary_AuditionApplicantItem_ModelList() As List(Of BIQuery_AuditionPupilListSummary_AuditionApplicantItem_Model) = New List(Of BIQuery_AuditionPupilListSummary_AuditionApplicantItem_Model)()

End Class

' Represents one row of a tuition applicants' waiting list. The row carries applicant, pupil,
' debtor contact, activity, subject, rate, venue and hire details. Each property is marked
' DataMember so System.Runtime.Serialization can carry it. The class inherits ListBaseModel. The
' constructor gives every property a starting value, so a new instance has no unset members.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Public Class TuitionApplicant_SelectWaitingListByManagerModel
    Inherits ListBaseModel

#Region "Model"
    ''' <summary>
    ''' Nullable Guid, date and integer properties here can hold no value, so an absent pupil, date
    ''' or school year stays distinct from a real value.
    ''' </summary>
    <DataMember> Public Property Status As String
    <DataMember> Public Property PupilID As System.Nullable(Of System.Guid)
    <DataMember> Public Property StartDate As System.Nullable(Of System.DateTime)
    <DataMember> Public Property OfferDate As System.Nullable(Of System.DateTime)
    ''' <summary>
    ''' ServiceType, VenueID, TuitionApplicant and Activity are plain Guids, so they can never be
    ''' null.
    ''' </summary>
    <DataMember> Public Property ServiceType As System.Guid
    <DataMember> Public Property CurrentLevel As String
    <DataMember> Public Property ContactName As String
    <DataMember> Public Property VenueID As System.Guid
    <DataMember> Public Property FirstName As String
    <DataMember> Public Property LastName As String
    <DataMember> Public Property HireRequired As Boolean
    <DataMember> Public Property TuitionApplicant As System.Guid
    <DataMember> Public Property ApplicationDateTime As System.DateTime
    <DataMember> Public Property ProspectusItem As System.Nullable(Of System.Guid)
    <DataMember> Public Property LeaveRequestDate As System.Nullable(Of System.DateTime)
    <DataMember> Public Property LeaveRequestInfo As String
    <DataMember> Public Property DebtorName As String
    <DataMember> Public Property TeacherName As String
    <DataMember> Public Property DebtorLandline As String
    <DataMember> Public Property DebtorMobileNo As String
    <DataMember> Public Property DebtorEmail As String
    <DataMember> Public Property [Subject] As System.Nullable(Of System.Guid)
    <DataMember> Public Property ActivityRate As System.Nullable(Of System.Guid)
    <DataMember> Public Property ActivityPlanType As String
    <DataMember> Public Property Title As String
    <DataMember> Public Property DescriptionDetail As String
    <DataMember> Public Property ActivityDsc As String
    <DataMember> Public Property Activity As System.Guid
    <DataMember> Public Property Duration As Integer
    <DataMember> Public Property SubjectDsc As String
    <DataMember> Public Property RemissionDsc As String
    <DataMember> Public Property ActivityRateDsc As String
    <DataMember> Public Property PupilSchoolYear As System.Nullable(Of Integer)
    <DataMember> Public Property PupilSchoolYearDsc As String
    <DataMember> Public Property Age As System.Nullable(Of Integer)
    <DataMember> Public Property HasHire As Integer
    <DataMember> Public Property HireID As System.Nullable(Of Guid)
    <DataMember> Public Property RefID As String
    <DataMember> Public Property ResourceDsc As String
    <DataMember> Public Property ResourceGroupDsc As String
    <DataMember> Public Property ApplicationType As String
#End Region

    ''' <summary>
    ''' Strings fall into two groups at construction: Status, names, contact details,
    ''' ActivityPlanType, ActivityDsc and ApplicationType start as empty strings, while TeacherName,
    ''' Title, the Dsc descriptions and RefID start as Nothing and must be null-checked by readers.
    ''' </summary>
    Public Sub New()
        Status = ""
        PupilID = Nothing
        StartDate = Nothing
        OfferDate = Nothing
        ' Assigning Nothing to a non-nullable Guid stores the zero Guid, not a null.
        ServiceType = Nothing
        CurrentLevel = ""
        ContactName = ""
        VenueID = Nothing
        FirstName = ""
        LastName = ""
        ' Nothing assigned to a Boolean yields False, so HireRequired starts unset as False.
        HireRequired = Nothing
        TuitionApplicant = Nothing
        ' Uses the local clock at construction, not UTC, so two instances created moments apart
        ' get different stamps.
        ApplicationDateTime = System.DateTime.Now
        ProspectusItem = Nothing
        LeaveRequestDate = Nothing
        LeaveRequestInfo = ""
        DebtorName = ""
        TeacherName = Nothing
        DebtorLandline = ""
        DebtorMobileNo = ""
        DebtorEmail = ""
        [Subject] = Nothing
        ActivityRate = Nothing
        ActivityPlanType = ""
        Title = Nothing
        DescriptionDetail = Nothing
        ActivityDsc = ""
        Activity = Nothing
        Duration = 0
        SubjectDsc = Nothing
        RemissionDsc = Nothing
        ActivityRateDsc = Nothing
        PupilSchoolYear = Nothing
        PupilSchoolYearDsc = Nothing
        Age = Nothing
        ' HasHire is an Integer flag starting at 0, kept separately from the nullable HireID.
        HasHire = 0
        HireID = Nothing
        RefID = Nothing
        ResourceDsc = Nothing
        ResourceGroupDsc = Nothing
        ApplicationType = ""
    End Sub

End Class

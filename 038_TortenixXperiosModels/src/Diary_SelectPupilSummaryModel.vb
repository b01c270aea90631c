' Carries one diary row together with the pupil, contact, assessment, hire, subject and pay-claim
' values shown beside it in a pupil summary list, and inherits its list behaviour from
' ListBaseModel. Each property is marked as a data member for System.Runtime.Serialization. The
' constructor gives every property a starting value, so the only Nothing values in a new instance
' are the ones set to Nothing on purpose. The nested list of resource ID models is the only
' collection, and it starts empty.
Imports System.Runtime.Serialization

''' <summary>
''' Nullable(Of ...) properties hold Nothing when there is no value. Plain value-type properties
''' such as Owner, Duration, Age and the lesson counts fall back to Guid.Empty or zero instead, so
''' within this model a zero looks the same as a missing value.
''' </summary>
Public Class Diary_SelectPupilSummaryModel
    Inherits Tortenix.Xperios.Core.ListBaseModel


    <DataMember>
    Public Property DiaryID As System.Guid
    <DataMember>
    Public Property Description As System.String
    <DataMember>
    Public Property Subject As System.String
    <DataMember>
    Public Property Location As System.String
    <DataMember>
    Public Property Owner As System.Guid
    <DataMember>
    Public Property RegisterKey As System.Nullable(Of System.Guid)
    <DataMember>
    Public Property Assessment As System.Nullable(Of System.Guid)
    <DataMember>
    Public Property Duration As System.Int32
    <DataMember>
    Public Property StartDateTime As System.Nullable(Of System.DateTime)
    <DataMember>
    Public Property TeachingGroup As System.String
    <DataMember>
    Public Property SEND As System.Boolean
    <DataMember>
    Public Property DOB As System.Nullable(Of System.DateTime)
    <DataMember>
    Public Property PupilID As System.Nullable(Of System.Guid)
    <DataMember>
    Public Property LookedAfterChild As System.Boolean
    <DataMember>
    Public Property PupilEmail As System.String
    <DataMember>
    Public Property PupilMobile As System.String
    <DataMember>
    Public Property PupilFirstName As System.String
    <DataMember>
    Public Property PupilLastName As System.String
    <DataMember>
    Public Property Email As System.String
    <DataMember>
    Public Property Mobile1 As System.String
    <DataMember>
    Public Property FirstName As System.String
    <DataMember>
    Public Property LastName As System.String
    <DataMember>
    Public Property ActivityPlanType As System.String
    <DataMember>
    Public Property ParentGuardianEmail As System.String
    <DataMember>
    Public Property PupilSchoolClass As System.String
    <DataMember>
    Public Property SchoolYear As System.String
    <DataMember>
    Public Property PupilDOB As System.Nullable(Of System.DateTime)
    <DataMember>
    Public Property StartDate As System.Nullable(Of System.DateTime)
    <DataMember>
    Public Property Notes As System.String
    <DataMember>
    Public Property ProgressedFrom As System.Nullable(Of System.Guid)
    <DataMember>
    Public Property AssessmentCode As System.String
    <DataMember>
    Public Property RegisterKeyDsc As System.String
    <DataMember>
    Public Property ColourHex As System.String
    <DataMember>
    Public Property LeaveRequestDate As System.Nullable(Of System.DateTime)
    <DataMember>
    Public Property LeaveRequestInfo As System.String
    <DataMember>
    Public Property HasHire As System.Int32
    <DataMember>
    Public Property HireID As System.Nullable(Of System.Guid)
    <DataMember>
    Public Property HireStatus As System.String
    <DataMember>
    Public Property RefID As System.String
    <DataMember>
    Public Property ResourceTypeDsc As System.String
    <DataMember>
    Public Property ResourceGroupDsc As System.String
    <DataMember>
    Public Property SubjectID As System.Nullable(Of System.Guid)
    <DataMember>
    Public Property SubjectDsc As System.String
    <DataMember>
    Public Property TuitionApplicant As System.Guid
    <DataMember>
    Public Property ActivityRateDuration As System.Single
    <DataMember>
    Public Property UseOfferProcess As System.Boolean
    <DataMember>
    Public Property SendResourceAssignedEmail As System.Boolean
    <DataMember>
    Public Property PupilSchoolYear As System.Int32
    <DataMember>
    Public Property PupilSchoolYearDsc As System.String
    <DataMember>
    Public Property Age As System.Int32
    <DataMember>
    Public Property LessonAttendedCount As System.Int32
    <DataMember>
    Public Property LessonMissedCount As System.Int32
    <DataMember>
    Public Property PayClaimProcessed As System.Nullable(Of System.DateTime)
    <DataMember>
    Public Property TeacherPayClaim As System.Nullable(Of System.Guid)
    <DataMember>
    Public Property Frequency As System.String
    <DataMember>
    Public Property ActivityPlanDsc As System.String
    <DataMember>
    Public Property VenueID As System.Nullable(Of System.Guid)
    <DataMember>
    Public Property ServiceTypeCategory As System.Byte
    <DataMember>
    Public Property Status As System.String
    <DataMember>
    Public Property FinishDate As System.Nullable(Of System.DateTime)
    <DataMember>
    Public Property PupilOffset As System.Int32
    ''' <summary>
    ''' Holds the resource ID rows linked to this entry. The constructor creates it empty, so
    ''' callers can add to it or enumerate it without a null check.
    ''' </summary>
    <DataMember>
    Public Property Diary_SelectPupilSummary_ResourceIDModelList As List(Of Diary_SelectPupilSummary_ResourceIDModel)


    Public Sub New()
        ' A new Guid is generated on every construction, so separately built models get different
        ' IDs unless a caller assigns one.
        DiaryID = Guid.NewGuid
        Description = ""
        Subject = ""
        Location = ""
        Owner = Guid.Empty
        RegisterKey = Nothing
        Assessment = Nothing
        Duration = 0
        StartDateTime = Nothing
        TeachingGroup = ""
        SEND = False
        DOB = Nothing
        PupilID = Nothing
        LookedAfterChild = False
        ' The pupil email, mobile and name fields start as Nothing, while the contact Email,
        ' Mobile1, FirstName and LastName fields start as empty strings. Any check for a missing
        ' value therefore has to cover both Nothing and "".
        PupilEmail = Nothing
        PupilMobile = Nothing
        PupilFirstName = Nothing
        PupilLastName = Nothing
        Email = ""
        Mobile1 = ""
        FirstName = ""
        LastName = ""
        ActivityPlanType = ""
        ParentGuardianEmail = ""
        PupilSchoolClass = ""
        SchoolYear = ""
        PupilDOB = Nothing
        StartDate = Nothing
        Notes = ""
        ProgressedFrom = Nothing
        ' AssessmentCode, RegisterKeyDsc, ColourHex and the description fields further down, such
        ' as ResourceTypeDsc, SubjectDsc and PupilSchoolYearDsc, start as Nothing rather than "".
        AssessmentCode = Nothing
        RegisterKeyDsc = Nothing
        ColourHex = Nothing
        LeaveRequestDate = Nothing
        LeaveRequestInfo = ""
        ' HasHire is an Int32, not a Boolean, and starts at 0. Alongside it, HireID starts as
        ' Nothing and HireStatus as "".
        HasHire = 0
        HireID = Nothing
        HireStatus = ""
        RefID = Nothing
        ResourceTypeDsc = Nothing
        ResourceGroupDsc = Nothing
        SubjectID = Nothing
        SubjectDsc = Nothing
        TuitionApplicant = Guid.Empty
        ' ActivityRateDuration is a Single, so the literal 0 widens to 0.0, whereas Duration above
        ' is a whole Int32.
        ActivityRateDuration = 0
        UseOfferProcess = False
        SendResourceAssignedEmail = False
        PupilSchoolYear = 0
        PupilSchoolYearDsc = Nothing
        Age = 0
        LessonAttendedCount = 0
        LessonMissedCount = 0
        PayClaimProcessed = Nothing
        TeacherPayClaim = Nothing
        Frequency = ""
        ActivityPlanDsc = ""
        VenueID = Nothing
        ' ServiceTypeCategory is a Byte, so it only holds 0 to 255, and it starts at 0.
        ServiceTypeCategory = 0
        Status = ""
        FinishDate = Nothing
        ' PupilOffset is the last scalar default; the nested list is set up after all the scalar
        ' properties.
        PupilOffset = 0

        Diary_SelectPupilSummary_ResourceIDModelList = New List(Of Diary_SelectPupilSummary_ResourceIDModel)
    End Sub

End Class

''' <summary>
''' Built in code, a new instance gets a fresh random DiaryID from Guid.NewGuid, so two new
''' instances differ. Compare it with stored ids only after a real id has been assigned.
''' </summary>
Public Class Diary_SelectSchoolBilledPupilSummaryModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Get or set the attribute DiaryID
    ''' </summary>
    ''' <value>Returns the DiaryID element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property DiaryID As System.Guid = System.Guid.NewGuid

    ''' <summary>
    ''' Get or set the attribute Description
    ''' </summary>
    ''' <value>Returns the Description element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Description As String = ""

    ''' <summary>
    ''' Get or set the attribute Subject
    ''' </summary>
    ''' <value>Returns the Subject element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property [Subject] As String = ""

    ''' <summary>
    ''' Get or set the attribute PupilID
    ''' </summary>
    ''' <value>Returns the PupilID element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property PupilID As Guid = System.Guid.Empty

    ''' <summary>
    ''' Get or set the attribute RegisterKey
    ''' </summary>
    ''' <value>Returns the RegisterKey element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property RegisterKey As Guid?

    ''' <summary>
    ''' Get or set the attribute Assessment
    ''' </summary>
    ''' <value>Returns the Assessment element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Assessment As Guid?

    ''' <summary>
    ''' Get or set the attribute Duration
    ''' </summary>
    ''' <value>Returns the Duration element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Duration As Integer = 0

    ''' <summary>
    ''' Get or set the attribute StartDateTime
    ''' </summary>
    ''' <value>Returns the StartDateTime element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property StartDateTime As DateTime?

    ''' <summary>
    ''' Get or set the attribute TeachingGroup
    ''' </summary>
    ''' <value>Returns the TeachingGroup element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property TeachingGroup As String = ""

    ''' <summary>
    ''' Get or set the attribute SEN
    ''' </summary>
    ''' <value>Returns the SEN element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property SEN As String = ""

    ''' <summary>
    ''' Get or set the attribute PupilEmail
    ''' </summary>
    ''' <value>Returns the PupilEmail element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property PupilEmail As String = ""

    ''' <summary>
    ''' Get or set the attribute PupilMobile
    ''' </summary>
    ''' <value>Returns the PupilMobile element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property PupilMobile As String = ""

    ''' <summary>
    ''' Get or set the attribute PupilFirstName
    ''' </summary>
    ''' <value>Returns the PupilFirstName element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property PupilFirstName As String

    ''' <summary>
    ''' Get or set the attribute PupilLastName
    ''' </summary>
    ''' <value>Returns the PupilLastName element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property PupilLastName As String

    ''' <summary>
    ''' Get or set the attribute Email
    ''' </summary>
    ''' <value>Returns the Email element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Email As String = ""

    ''' <summary>
    ''' Get or set the attribute Mobile1
    ''' </summary>
    ''' <value>Returns the Mobile1 element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Mobile1 As String = ""

    ''' <summary>
    ''' Get or set the attribute FirstName
    ''' </summary>
    ''' <value>Returns the FirstName element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property FirstName As String = ""

    ''' <summary>
    ''' Get or set the attribute LastName
    ''' </summary>
    ''' <value>Returns the LastName element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property LastName As String = ""

    ''' <summary>
    ''' Get or set the attribute ActivityPlanType
    ''' </summary>
    ''' <value>Returns the ActivityPlanType element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityPlanType As String = ""

    ''' <summary>
    ''' Get or set the attribute AssessmentCode
    ''' </summary>
    ''' <value>Returns the AssessmentCode element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property AssessmentCode As String

    ''' <summary>
    ''' Get or set the attribute RegisterKeyDsc
    ''' </summary>
    ''' <value>Returns the RegisterKeyDsc element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property RegisterKeyDsc As String

    ''' <summary>
    ''' Get or set the attribute ColourHex
    ''' </summary>
    ''' <value>Returns the ColourHex element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property ColourHex As String

    ''' <summary>
    ''' Get or set the attribute HasHire
    ''' </summary>
    ''' <value>Returns the HasHire element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property HasHire As Integer = 0

    ''' <summary>
    ''' Get or set the attribute HireID
    ''' </summary>
    ''' <value>Returns the HireID element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property HireID As Guid?

    ''' <summary>
    ''' Get or set the attribute HireStatus
    ''' </summary>
    ''' <value>Returns the HireStatus element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property HireStatus As String = ""

    ''' <summary>
    ''' Get or set the attribute RefID
    ''' </summary>
    ''' <value>Returns the RefID element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property RefID As String

    ''' <summary>
    ''' Get or set the attribute ResourceDsc
    ''' </summary>
    ''' <value>Returns the ResourceDsc element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property ResourceDsc As String

    ''' <summary>
    ''' Get or set the attribute ResourceTypeDsc
    ''' </summary>
    ''' <value>Returns the ResourceTypeDsc element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property ResourceTypeDsc As String

    ''' <summary>
    ''' Get or set the attribute ResourceGroupDsc
    ''' </summary>
    ''' <value>Returns the ResourceGroupDsc element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property ResourceGroupDsc As String

    ''' <summary>
    ''' Get or set the attribute SubjectID
    ''' </summary>
    ''' <value>Returns the SubjectID element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property SubjectID As Guid?

    ''' <summary>
    ''' Get or set the attribute TuitionApplicant
    ''' </summary>
    ''' <value>Returns the TuitionApplicant element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property TuitionApplicant As Guid = System.Guid.Empty

    ''' <summary>
    ''' Get or set the attribute ActivityRateDuration
    ''' </summary>
    ''' <value>Returns the ActivityRateDuration element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityRateDuration As Integer?

    ''' <summary>
    ''' Get or set the attribute PupilSchoolYear
    ''' </summary>
    ''' <value>Returns the PupilSchoolYear element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property PupilSchoolYear As Integer = 0

    ''' <summary>
    ''' Get or set the attribute PupilSchoolYearDsc
    ''' </summary>
    ''' <value>Returns the PupilSchoolYearDsc element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property PupilSchoolYearDsc As String = ""

    ''' <summary>
    ''' Get or set the attribute Age
    ''' </summary>
    ''' <value>Returns the Age element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property Age As Integer = 0

    ''' <summary>
    ''' Get or set the attribute LoanRefID
    ''' </summary>
    ''' <value>Returns the LoanRefID element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property LoanRefID As String

    ''' <summary>
    ''' Get or set the attribute LessonAttendedCount
    ''' </summary>
    ''' <value>Returns the LessonAttendedCount element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property LessonAttendedCount As Integer?

    ''' <summary>
    ''' Get or set the attribute LessonMissedCount
    ''' </summary>
    ''' <value>Returns the LessonMissedCount element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property LessonMissedCount As Integer?

    ''' <summary>
    ''' Get or set the attribute ActivityPlanDsc
    ''' </summary>
    ''' <value>Returns the ActivityPlanDsc element of theroot xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property ActivityPlanDsc As String = ""

End Class

' Carries the criteria for a pupil extract as one serializable object with no logic of its own.
' Every property is a data-contract member, so DataContractSerializer sends the whole set by
' member name. Most criteria are Nullable, so Nothing stays distinct from False, zero or an empty
' Guid, but four flags are plain Boolean and cannot be left unset. Dates mostly come in From/To
' pairs, several followed by a provision-type Guid. The three Guid lists start empty only when the
' object is built with New.
Option Strict Off
Option Explicit On

Imports Tortenix.Manager.DataObject
Imports System
Imports System.Collections.Generic
Imports System.Runtime.Serialization



''' <summary>
''' No Name is given, so the element names are the property names, and with no Order set the
''' serializer writes members alphabetically; renaming a property means older payloads no longer
''' fill it.
''' </summary>
<DataContractAttribute()> _
Public Class dtoExtractPupilParameters

    ''' <summary>
    ''' Runs the property initializers, so an instance made with New has empty Guid lists;
    ''' DataContractSerializer calls neither this nor the initializers when it deserializes, so a
    ''' received object holds only what the payload carried.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' A plain Boolean, so a payload that omits it leaves False, and "not sent" cannot be told from
    ''' "sent as False".
    ''' </summary>
    <DataMemberAttribute()> _
    Public Overloads Property IncludePupilLessons As Boolean
    <DataMemberAttribute()> _
    Public Overloads Property PupilSchool As Nullable(Of System.Guid)
    <DataMemberAttribute()> _
    Public Overloads Property PupilSchoolType As Nullable(Of System.Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property IncludeAllItems As Nullable(Of Boolean)
    ''' <summary>
    ''' If a received payload omits this member it stays Nothing rather than an empty list, because
    ''' no initializer runs during deserialization; check for Nothing before adding to it or
    ''' enumerating it.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property IncludeSpecificItems As List(Of Guid) = New List(Of System.Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property NewStartersOnly As Nullable(Of Boolean)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property LeaversOnly As Nullable(Of Boolean)
    ''' <summary>
    ''' Each From/To pair holds two independent nullable dates: either end may be Nothing, and
    ''' nothing here rejects a From of 1 March paired with a To of 1 February.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Overloads Property LessonsFromDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property LessonsToDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property SchoolLessonsFromDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property SchoolLessonsToDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property SchoolLessonProvisionType As Nullable(Of Guid)
    <DataMemberAttribute()> _
    Public Overloads Property CentreLessonsFromDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property CentreLessonsToDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property CentreLessonsProvisionType As Nullable(Of Guid)
    <DataMemberAttribute()> _
    Public Overloads Property GroupMembershipFromDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property GroupMembershipToDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property GroupMembershipProvisionType As Nullable(Of Guid)
    <DataMemberAttribute()> _
    Public Overloads Property SubscriptionMembershipFromDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property SubscriptionMembershipToDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property SubscriptionMembershipProvisionType As Nullable(Of Guid)
    <DataMemberAttribute()> _
    Public Overloads Property EventsFromDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property EventsToDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property ResourceHireFromDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property ResourceHireToDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property TeacherFromDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property TeacherToDate As Nullable(Of Date)
    <DataMemberAttribute()> _
    Public Overloads Property TeacherProvisionType As Nullable(Of Guid)

    ''' <summary>
    ''' Free text, unlike the Guid criteria; Nothing and an empty string are both possible and
    ''' serialize differently.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property ActivityType As String

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property DOBFromDate As Nullable(Of Date)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property DOBToDate As Nullable(Of Date)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property PupilAdult As Nullable(Of Boolean)

    ''' <summary>
    ''' No range check here, so any Integer, negative included, can be sent.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property AsAtAcademicYear As Nullable(Of Integer)

    ''' <summary>
    ''' This block and the subscription and event blocks each keep NotAttend, a single Guid, a Guid
    ''' list and an Any flag as separate members; nothing in this class stops several being set at
    ''' once or reconciles them.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property GroupNotAttend As Nullable(Of Boolean)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property GroupAttend As Nullable(Of System.Guid)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property GroupAttendsSpecific As List(Of Guid) = New List(Of Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property GroupAttendsAny As Nullable(Of Boolean)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property SubscriptionNotAttend As Nullable(Of Boolean)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property SubscriptionAttend As Nullable(Of Guid)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property SubscriptionAttendsSpecific As List(Of Guid) = New List(Of Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property SubscriptionAttendsAny As Nullable(Of Boolean)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property EventNotAttend As Nullable(Of Boolean)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property EventAttend As Nullable(Of System.Guid)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property EventAttendsSpecific As List(Of Guid) = New List(Of Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property EventAttendsAny As Nullable(Of Boolean)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property CentreNotAttend As Nullable(Of Boolean)

    ''' <summary>
    ''' Unlike the group, subscription and event blocks, the centre block, like the school block
    ''' below, has only one nullable Guid and no Guid list.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property CentreAttendSpecific As Nullable(Of Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property CentreAttendsAny As Nullable(Of Boolean)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property CentreActivity As Nullable(Of Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property CentreActivityType As String
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property CentreSubject As Nullable(Of Guid)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property SchoolNotAttend As Nullable(Of Boolean)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property SchoolRecieveTuitionAt As Nullable(Of Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property SchoolLessonAttendsAny As Nullable(Of Boolean)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property SchoolLessonActivity As Nullable(Of Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property SchoolLessonActivityType As String
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property SchoolLessonSubject As Nullable(Of Guid)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property ResourceNoHire As Nullable(Of Boolean)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property ResourceHireAny As Nullable(Of Boolean)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property ResourceHireSpecific As Nullable(Of Guid)


    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property TeacherTaughtBy As Nullable(Of Guid)

    ''' <summary>
    ''' A plain Boolean beside three nullable course, module and activity-plan Guids; the class does
    ''' not link them, so the Guids can be set while this is False.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property FilterByCourse As Boolean
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property IncludeCourse As System.Nullable(Of System.Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property IncludeModule As System.Nullable(Of System.Guid)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property IncludeActivityPlan As System.Nullable(Of System.Guid)

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property CourseLessonFromDate As System.Nullable(Of Date)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property CourseLessonToDate As System.Nullable(Of Date)
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property CourseLessonProvisionType As System.Nullable(Of Guid)

    ''' <summary>
    ''' The = False initializer matches the Boolean default, so objects built with New and objects
    ''' deserialized without this member both read False.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property IncludeNotes As Boolean = False

    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property IncludeUserFields As Boolean = False

    ''' <summary>
    ''' A general provision type held alongside per-section ones such as TeacherProvisionType; all
    ''' are independent members, and this class does not let one override another.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()> _
    Public Overloads Property ProvisionType As System.Nullable(Of System.Guid)


End Class

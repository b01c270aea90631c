' Carries one diary entry as plain auto-properties marked DataMember: the pupil's name,
' scheduling, location, reminder, payment and ownership fields. It inherits from ListBaseModel and
' has no logic of its own. Each value starts at the default shown and changes only when other code
' sets or deserializes it. Unlike Diary_SelectPupilRecordsByDateModel, it also carries school,
' centre, teacher, applicant and consultation links.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectPupilRecordsByContactDateModel
    Inherits ListBaseModel

#Region " Class Properties "
	    ''' <summary>
	    ''' Each new instance gets a fresh Guid.NewGuid(), so a new object's DiaryID is never
	    ''' Guid.Empty even before data is loaded. Code cannot test for Empty to spot an unfilled
	    ''' row.
	    ''' </summary>
	    <DataMember()> Public Property DiaryID As Guid = Guid.NewGuid()
	
    ''' <summary>
    ''' FirstName and LastName start as Nothing, while every other string here starts as "". Readers
    ''' of these two fields must handle null.
    ''' </summary>
    <DataMember()> Public Property FirstName As String = Nothing
    <DataMember()> Public Property LastName As String = Nothing
	    ''' <summary>
	    ''' Owner is a non-nullable Guid that defaults to Guid.Empty, whereas the Guid? links below
	    ''' default to Nothing.
	    ''' </summary>
	    <DataMember()> Public Property Owner As Guid = Guid.Empty
	    <DataMember()> Public Property Subject As String = ""
	    <DataMember()> Public Property Location As String = ""
	    <DataMember()> Public Property SubLocation As String = ""
	    <DataMember()> Public Property Description As String = ""
	    <DataMember()> Public Property ContactCategory As Integer = 0
	    ''' <summary>
	    ''' Nullable Guid? links let Nothing mean "not linked", as distinct from any set value.
	    ''' </summary>
	    <DataMember()> Public Property ActivityPlanYear As Guid? = Nothing
	    <DataMember()> Public Property AcademicYearTerm As Guid? = Nothing
	    <DataMember()> Public Property AcademicYear As Guid? = Nothing
	    <DataMember()> Public Property SessionNo As Integer = 0
	    <DataMember()> Public Property Duration As Integer = 0
	    ''' <summary>
	    ''' StartDateTime is Date?, so an entry may have no start at all.
	    ''' </summary>
	    <DataMember()> Public Property StartDateTime As Date? = Nothing
	    <DataMember()> Public Property VenueRoom As Guid? = Nothing
	    <DataMember()> Public Property TaskResult As Guid? = Nothing
	    <DataMember()> Public Property DiaryEntryType As String = ""
	    <DataMember()> Public Property Virtual As Boolean = False
	    <DataMember()> Public Property AllDayEvent As Boolean = False
	    <DataMember()> Public Property Reminder As Boolean = False
	    <DataMember()> Public Property ReminderMinutesBeforeStart As Integer = 0
	    <DataMember()> Public Property RegisterKey As Guid? = Nothing
	    <DataMember()> Public Property Assessment As Guid? = Nothing
	    <DataMember()> Public Property TeachingGroup As String = ""
	    ''' <summary>
	    ''' The literal 0.0 is a Double that converts to a Decimal zero, so Cost and AdhocPayment
	    ''' both start at 0.
	    ''' </summary>
	    <DataMember()> Public Property Cost As Decimal = 0.0
	    <DataMember()> Public Property PaymentType As String = ""
	    <DataMember()> Public Property AdhocPayment As Decimal = 0.0
	    ''' <summary>
	    ''' These links from SchoolID through ConsultationEventSession exist only in this class, not
	    ''' in the date-model twin.
	    ''' </summary>
	    <DataMember()> Public Property SchoolID As Guid? = Nothing
	    <DataMember()> Public Property CentreID As Guid? = Nothing
	    <DataMember()> Public Property TeacherID As Guid? = Nothing
	    <DataMember()> Public Property TuitionApplicant As Guid? = Nothing
	    <DataMember()> Public Property MadeUp As Boolean = False
	    <DataMember()> Public Property ConsultationEventBooking As Guid? = Nothing
    <DataMember()> Public Property ConsultationEventSession As Guid? = Nothing

    <DataMember()> Public Property PupilOffset As Integer = 0


    <DataMember()> Public Property ActivityRateDuration As Integer = 0
#End Region

End Class

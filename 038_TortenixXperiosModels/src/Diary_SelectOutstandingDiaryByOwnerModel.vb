' Describes one outstanding diary entry for an owner as a flat set of serializable properties with
' no behaviour. Identifiers that may be absent are nullable Guids, while most strings default to
' empty and numbers to zero. Consumers therefore read a usable value even when a field was never
' set.
Imports System.Runtime.Serialization

Public Class Diary_SelectOutstandingDiaryByOwnerModel
    Inherits Core.ListBaseModel


    ''' <summary>
    ''' Each instance gets a fresh random Guid, so even an unfilled model has a distinct, non-empty
    ''' key, whereas Owner starts as Guid.Empty.
    ''' </summary>
    <DataMember()> Public Property DiaryID As Guid = Guid.NewGuid()
    <DataMember()> Public Property Owner As Guid = Guid.Empty
    <DataMember()> Public Property Subject As String = ""
    <DataMember()> Public Property Location As String = ""
    <DataMember()> Public Property SubLocation As String = ""
    <DataMember()> Public Property Description As String = ""
    <DataMember()> Public Property ContactCategory As Int32 = 0
    <DataMember()> Public Property ActivityPlanYear As Guid? = Nothing
    <DataMember()> Public Property AcademicYearTerm As Guid? = Nothing
    <DataMember()> Public Property AcademicYear As Guid? = Nothing
    <DataMember()> Public Property SessionNo As Int32 = 0
    <DataMember()> Public Property DiaryEntryType As String = ""
    ''' <summary>
    ''' The brackets escape the Visual Basic keyword Virtual so it can be used as the member name.
    ''' </summary>
    <DataMember()> Public Property [Virtual] As Boolean = False
    <DataMember()> Public Property Duration As Int32 = 0
    <DataMember()> Public Property VenueRoom As Guid? = Nothing
    <DataMember()> Public Property TaskResult As Guid? = Nothing
    <DataMember()> Public Property AllDayEvent As Boolean = False
    <DataMember()> Public Property Reminder As Boolean = False
    <DataMember()> Public Property ReminderMinutesBeforeStart As Int32 = 0
    <DataMember()> Public Property RegisterKey As Guid? = Nothing
    <DataMember()> Public Property Assessment As Guid? = Nothing
    <DataMember()> Public Property TeachingGroup As String = ""
    <DataMember()> Public Property Cost As Decimal = 0D
    <DataMember()> Public Property PaymentType As String = ""
    <DataMember()> Public Property AdhocPayment As Decimal = 0D
    <DataMember()> Public Property SchoolID As Guid? = Nothing
    <DataMember()> Public Property CentreID As Guid? = Nothing
    <DataMember()> Public Property TeacherID As Guid? = Nothing
    <DataMember()> Public Property TuitionApplicant As Guid? = Nothing
    <DataMember()> Public Property MadeUp As Boolean = False
    <DataMember()> Public Property MakeUp As Boolean = False
    <DataMember()> Public Property TravelAllowance As Int32 = 0
    <DataMember()> Public Property BreakAllowance As Int32 = 0
    <DataMember()> Public Property ActivityPlanStatus As String = ""
    ''' <summary>
    ''' As a Byte this holds only 0 through 255.
    ''' </summary>
    <DataMember()> Public Property ServiceTypeCategoryInt As Byte = 0
    <DataMember()> Public Property ServiceTypeDsc As String = ""
    <DataMember()> Public Property Frequency As String = ""
    ''' <summary>
    ''' Unlike the other strings here, this one starts as Nothing rather than empty, so readers must
    ''' allow for a null.
    ''' </summary>
    <DataMember()> Public Property ActivityPlanType As String = Nothing

End Class

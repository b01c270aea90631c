' Holds one summary row of one-to-one diary sessions as serializable properties. The nullable
' Guid, Date and count fields can hold no value at all, while the non-nullable fields fall back to
' empty Guids, zero or False.
Imports System.Runtime.Serialization

Public Class Diary_SelectOneToOneSummaryModel
    Inherits Core.ListBaseModel


    ''' <summary>
    ''' Each new instance gets a fresh random Guid until it is overwritten, unlike TeacherDiaryID
    ''' and TeacherID, which start as Guid.Empty.
    ''' </summary>
    <DataMember()> Public Property PupilDiaryID As Guid = Guid.NewGuid()
    <DataMember()> Public Property TeacherDiaryID As Guid = Guid.Empty
    <DataMember()> Public Property TaskResult As Guid? = Nothing
    <DataMember()> Public Property TeacherID As Guid = Guid.Empty
    <DataMember()> Public Property RegisterKey As Guid? = nothing
    <DataMember()> Public Property Description As String = ""
    <DataMember()> Public Property SessionNo As Int32 = 0
    <DataMember()> Public Property StartDateTime As Date? = Nothing
    <DataMember()> Public Property Assessment As Guid? = Nothing
    <DataMember()> Public Property Duration As Int32 = 0
    <DataMember()> Public Property MadeUp As Boolean = False
    <DataMember()> Public Property MakeUp As Boolean = False
    <DataMember()> Public Property PayClaimProcessed As Date? = Nothing
    <DataMember()> Public Property LessonsAttendedCount As Int32? = nothing
    <DataMember()> Public Property LessonsMissedCount As Int32? = nothing

End Class

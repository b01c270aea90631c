' Serializable summary of a pupil on a course module, with its activity plan, dates, teachers,
' venue and current lesson slot.
Imports System.Runtime.Serialization

<DataContract()> Partial Public Class dtoPupilCourse
   <DataMember()> Public Property ActivityPlan As Guid
   <DataMember()> Public Property ActivityPlanDsc As String
   <DataMember()> Public Property CourseModuleId As Guid
   <DataMember()> Public Property CourseID As Guid
   <DataMember()> Public Property StartDate As DateTime
   ''' <summary>
   ''' FinishDate and LeaveReason are nullable while StartDate is not, so a row can carry a start
   ''' without any end.
   ''' </summary>
   <DataMember()> Public Property FinishDate As DateTime?
   <DataMember()> Public Property LeaveReason As Guid?
   <DataMember()> Public Property Teachers As String
   <DataMember()> Public Property CurrentLessonTime As DateTime?
   ''' <summary>
   ''' Unlike CurrentLessonTime these are plain integers, so an unset day or duration arrives as
   ''' zero.
   ''' </summary>
   <DataMember()> Public Property CurrentLessonDay As Integer
   <DataMember()> Public Property CurrentLessonDuration As Integer
   <DataMember()> Public Property VenueDsc As String
   <DataMember()> Public Property VenueRoomId As Guid?

End Class

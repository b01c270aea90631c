' Serializable attendance row that ties a pupil's tuition detail and billing period to an offset
' and duration.
Imports System.Runtime.Serialization

<DataContract()>
Partial Public Class dtoPupilAttendance

   <DataMember()> Public Property PupilTuitionDetail As Guid

   <DataMember()> Public Property Offset As Integer

   <DataMember()> Public Property Duration As Integer

   <DataMember()> Public Property PupilBillingPeriod As Guid

   <DataMember()> Public Property PupilFirstName As String

   <DataMember()> Public Property PupilLastName As String

   ''' <summary>
   ''' Nullable, so a row can be sent without any register key.
   ''' </summary>
   <DataMember()> Public Property RegisterKey As Guid?

End Class

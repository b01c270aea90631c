Imports System.Runtime.Serialization

''' <summary>
''' Payload for the teacher overview. TeacherList has no initialiser, so it is Nothing unless the
''' service assigns it.
''' </summary>
<DataContract()> Public Class dtoReportMasterTeachers
  ''' <summary>Currently selected provision period</summary>
  <DataMember()> Public Property ProvisionPeriod As System.Guid?
  ''' <summary>Will only return a single row.</summary>
  <DataMember()> Public Property ProvisionPeriodList As List(Of dtoReportMasterProvisionPeriod)
  ''' <summary>List of every teacher that teaches one or more students that the current manager also teaches.</summary>
  <DataMember()> Public Property TeacherList As List(Of dtoReportMasterTeacher)
End Class

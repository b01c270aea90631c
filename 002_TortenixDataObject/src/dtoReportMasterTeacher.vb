Imports System.Runtime.Serialization

''' <summary>
''' Per-teacher counts by report status. The counts are non-nullable Integers, so an unset count
''' serialises as 0 and cannot be told apart from no reports.
''' </summary>
<DataContract()> Public Class dtoReportMasterTeacher
  ' Used by tops tpd controller (report teachers)
  ''' <summary>Primary Key of human resource</summary>
  <DataMember()> Public Property TeacherID As Guid
  ''' <summary>Name of teacher</summary>
  <DataMember()> Public Property TeacherName As String
  ''' <summary>Number of 'Complete' reports</summary>
  <DataMember()> Public Property ReportsIncomplete As Integer
  ''' <summary>Number of 'Submitted' reports</summary>
  <DataMember()> Public Property ReportsSubmitted As Integer
  ''' <summary>Number of 'Authorised' reports</summary>
  <DataMember()> Public Property ReportsAuthorised As Integer
  ''' <summary>Number of 'Published' reports</summary>
  <DataMember()> Public Property ReportsPublished As Integer
End Class

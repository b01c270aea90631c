Imports System.Runtime.Serialization

''' <summary>
''' Index page payload for report lists. FilterOption is a single Char, so each status filter must
''' be one character distinct from R, S, A, P and +. ProvisionPeriod is nullable, so consumers
''' must handle no selected period.
''' </summary>
<DataContract()> Public Class dtoReportMasterIndex
  ''' <summary>Student report status option. ("R"eady to be completed, "S"ubmitted, "A"uthorised, "P"ublished  or "+" all)</summary>
  <DataMember()> Public Property FilterOption As Char

  ''' <summary>Currently selected provision period</summary>
  <DataMember()> Public Property ProvisionPeriod As System.Guid?
  ''' <summary>Will only return a single row.</summary>
  <DataMember()> Public Property ProvisionPeriodList As List(Of dtoReportMasterProvisionPeriod)
  ''' <summary>Will return all students taught by the manager for each provision period</summary>
  <DataMember()> Public Property PupilList As List(Of dtoReportMasterPupil)
  ''' <summary>Flag to indicate if teacher reports require authorisation by the manager</summary>
  <DataMember()> Public Property PupilReportsRequireAuthorisation As Boolean

  ''' <summary>Name of teacher (Sent to teacher not manager view)</summary>
  <DataMember()> Public Property TeacherName As String
  ''' <summary>Flag to indicate if pupil reports use subjects</summary>
  <DataMember()> Public Property UseSubjects As Boolean
End Class

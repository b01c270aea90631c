' Holds one FTE entry for a teacher contract as a serializable record with no logic. Its values
' are only what the code that fills it sets.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherContractFTE_SelectByTeacherContractAcademicYearModel
  Inherits ListBaseModel

  <DataMember()>
  Public Property TeacherContractFTE As Guid = Guid.NewGuid()

  <DataMember()>
  Public Property TeacherContract As Guid = Guid.Empty

  <DataMember()>
  Public Property FTEDate As Date = Date.Now

  <DataMember()>
  Public Property FTE As Single = 0

  <DataMember()>
  Public Property ProgrammedHours As Integer = 0

  <DataMember()>
  Public Property UnprogrammedHours As Integer = 0

  <DataMember()>
  Public Property WeekNo As Integer? = Nothing

End Class

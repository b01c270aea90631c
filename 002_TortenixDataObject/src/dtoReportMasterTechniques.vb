Imports System.Runtime.Serialization

''' <summary>
''' Technique entry payload for one pupil provision: header details plus every technique to
''' assess.
''' </summary>
<DataContract()> Public Class dtoReportMasterTechniques
  ''' <summary>The name of this pupil</summary>
  <DataMember()> Public Property PupilName As String
  ''' <summary>Activity for which this pupil was recorded</summary>
  <DataMember()> Public Property ActivityPlanDsc As String
  ''' <summary>Venue for which this pupil was recorded</summary>
  <DataMember()> Public Property VenueDsc As String
  <DataMember()> Public Property PupilProvisionID As Guid
  <DataMember()> Public Property FinishDate As System.DateTime?
  ''' <summary>
  ''' Nothing unless assigned. Each item holds its own level list.
  ''' </summary>
  <DataMember()> Public Property TechniqueList As List(Of dtoReportMasterPupilTechnique)

End Class

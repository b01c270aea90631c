Imports System.Runtime.Serialization

''' <summary>
''' One technique to assess for a pupil. Nullable keys mark what is not yet recorded:
''' PupilTechniqueID when no record exists, TechniqueLevel when no level is chosen.
''' </summary>
<DataContract()> Public Class dtoReportMasterPupilTechnique
  ''' <summary>Primary key of PLPupilProvisionTechnique record (if exists).</summary>
  <DataMember()> Public Property PupilTechniqueID As System.Guid?

  ''' <summary>Key of APDisciplineTechnique</summary>
  <DataMember()> Public Property DisciplineTechnique As System.Guid
  ''' <summary>Description of APDisciplineTechnique</summary>
  <DataMember()> Public Property TechniqueDsc As String

  ''' <summary>List of levels at which a discipline can be assessed</summary>
  <DataMember()> Public Property TechniqueLevelList As List(Of dtoReportMasterTechniqueLevel)

  ''' <summary>Key of SysTechniqueLevel chosen by the teacher (if already provided)</summary>
  <DataMember()> Public Property TechniqueLevel As System.Guid?

End Class

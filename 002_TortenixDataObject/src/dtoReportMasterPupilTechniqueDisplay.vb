Imports System.Runtime.Serialization

''' <summary>
''' Display-only pairing of technique and level text. It carries no keys to identify the
''' assessment record.
''' </summary>
<DataContract()> Public Class dtoReportMasterPupilTechniqueDisplay
  ' Used by tops single page front end controller to display report to users (as apposed to adding and editing techniques for reporting.
  ''' <summary>Description of APDisciplineTechnique</summary>
  <DataMember()> Public Property TechniqueDsc As String
  ''' <summary>Description of SysTechniqueLevel chosen by the teacher (if already provided)</summary>
  <DataMember()> Public Property LevelDsc As String

End Class

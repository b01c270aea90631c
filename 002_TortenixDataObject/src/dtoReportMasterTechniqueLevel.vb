' Serializable lookup row for one technique level, sent per technique in
' dtoReportMasterPupilTechnique.TechniqueLevelList with an overridden nullable ID.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<DataContract()> Public Class dtoReportMasterTechniqueLevel
  Inherits DataObjectLookupRowBase
  ''' <summary>Primary key of SysTechniqueLevel</summary>
  <DataMember()> Public Overrides Property ID As Guid?
  ''' <summary>Description of SysTechniqueLevel</summary>
  <DataMember()> Public Property TechniqueLevelDsc As String
End Class

' Serializable lookup row for one provision period, sent in the ProvisionPeriodList of both
' dtoReportMasterIndex and dtoReportMasterTeachers.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<DataContract()> Public Class dtoReportMasterProvisionPeriod
  Inherits DataObjectLookupRowBase
  ''' <summary>Key of SysProvisionPeriod</summary>
  <DataMember()> Public Overrides Property ID As System.Guid?
  ''' <summary>Description of SysProvisionPeriod</summary>
  <DataMember()> Public Property Dsc As String
End Class

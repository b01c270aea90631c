Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKReportTechniqueLevelModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncReportTechniqueLevelModel
    Inherits BaseModel

    <DataMember()>
    Public Property ReportTechniqueLevel As Guid

    <DataMember()>
    Public Property ReportTechnique As Guid

    <DataMember()>
    Public Property ReportLevel As Guid

    <DataMember()>
    Public Property Archive As Boolean


End Class

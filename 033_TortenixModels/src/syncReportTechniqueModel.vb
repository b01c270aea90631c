Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKReportTechniqueModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncReportTechniqueModel
    Inherits BaseModel

    <DataMember()>
    Public Property ReportTechnique As Guid

    <DataMember()>
    Public Property ReportTechniqueCategory As Guid

    <DataMember()>
    Public Property TechniqueDsc As String

    <DataMember()>
    Public Property Archive As Boolean


End Class

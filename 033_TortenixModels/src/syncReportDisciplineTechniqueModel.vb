Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKReportDisciplineTechniqueModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncReportDisciplineTechniqueModel
    Inherits BaseModel

    <DataMember()>
    Public Property ReportDisciplineTechnique As Guid

    <DataMember()>
    Public Property ReportDiscipline As Guid

    <DataMember()>
    Public Property ReportTechnique As Guid

    <DataMember()>
    Public Property Position As Integer

    <DataMember()>
    Public Property Archive As Boolean


End Class

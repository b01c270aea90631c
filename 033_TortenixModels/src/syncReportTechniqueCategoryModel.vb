Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKReportTechniqueCategoryModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncReportTechniqueCategoryModel
    Inherits BaseModel

    <DataMember()>
    Public Property ReportTechniqueCategory As Guid

    <DataMember()>
    Public Property CategoryDsc As String

    <DataMember()>
    Public Property Archive As Boolean


End Class

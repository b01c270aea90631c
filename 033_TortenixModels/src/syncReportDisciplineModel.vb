Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKReportDisciplineModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncReportDisciplineModel
    Inherits BaseModel

    <DataMember()>
    Public Property ReportDiscipline As Guid

    <DataMember()>
    Public Property DisciplineDsc As String

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property IsReportable As Boolean


End Class

Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKReportDisciplineCommentModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncReportDisciplineCommentModel
    Inherits BaseModel

    <DataMember()>
    Public Property ReportDisciplineComment As Guid

    <DataMember()>
    Public Property ReportDiscipline As Guid

    <DataMember()>
    Public Property ReportComment As Guid?

    <DataMember()>
    Public Property Archive As Boolean


End Class

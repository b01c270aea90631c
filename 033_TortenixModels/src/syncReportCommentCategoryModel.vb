Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKReportCommentCategoryModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncReportCommentCategoryModel
    Inherits BaseModel

    <DataMember()>
    Public Property ReportCommentCategory As Guid

    <DataMember()>
    Public Property CategoryDsc As String

    <DataMember()>
    Public Property Archive As Boolean


End Class

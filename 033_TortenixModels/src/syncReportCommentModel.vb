Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKReportCommentModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncReportCommentModel
    Inherits BaseModel

    <DataMember()>
    Public Property ReportComment As Guid

    <DataMember()>
    Public Property ReportCommentCategory As Guid

    <DataMember()>
    Public Property CommentText As String

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property Position As Integer


End Class

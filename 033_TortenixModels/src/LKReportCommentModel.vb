Imports Tortenix.Core

''' <summary>
''' Lookup row of ReportComment as the data proxy's local table holds it; the field names match
''' syncReportCommentModel.
''' </summary>
Public Class LKReportCommentModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ReportComment As Guid

    Public Property ReportCommentCategory As Guid

    Public Property CommentText As String

    Public Property Position As Integer

    Public Property CategoryDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportComment
        End Get
    End Property

End Class

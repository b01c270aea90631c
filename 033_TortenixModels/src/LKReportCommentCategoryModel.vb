Imports Tortenix.Core

''' <summary>
''' Lookup row of ReportCommentCategory as the data proxy's local table holds it; the field names match
''' syncReportCommentCategoryModel.
''' </summary>
Public Class LKReportCommentCategoryModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ReportCommentCategory As Guid

    Public Property CategoryDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportCommentCategory
        End Get
    End Property

End Class

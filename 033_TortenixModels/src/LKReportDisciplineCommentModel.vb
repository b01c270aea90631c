Imports Tortenix.Core

''' <summary>
''' Lookup row of ReportDisciplineComment as the data proxy's local table holds it; the field names match
''' syncReportDisciplineCommentModel.
''' </summary>
Public Class LKReportDisciplineCommentModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ReportDisciplineComment As Guid

    Public Property ReportDiscipline As Guid

    Public Property ReportComment As Guid?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportDisciplineComment
        End Get
    End Property

End Class

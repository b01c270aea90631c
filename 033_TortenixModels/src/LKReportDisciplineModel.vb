Imports Tortenix.Core

''' <summary>
''' Lookup row of ReportDiscipline as the data proxy's local table holds it; the field names match
''' syncReportDisciplineModel.
''' </summary>
Public Class LKReportDisciplineModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ReportDiscipline As Guid

    Public Property DisciplineDsc As String

    Public Property IsReportable As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportDiscipline
        End Get
    End Property

End Class

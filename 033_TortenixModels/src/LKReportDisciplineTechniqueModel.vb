Imports Tortenix.Core

''' <summary>
''' Lookup row of ReportDisciplineTechnique as the data proxy's local table holds it; the field names match
''' syncReportDisciplineTechniqueModel.
''' </summary>
Public Class LKReportDisciplineTechniqueModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ReportDisciplineTechnique As Guid

    Public Property ReportDiscipline As Guid

    Public Property ReportTechnique As Guid

    Public Property Position As Integer

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportDisciplineTechnique
        End Get
    End Property

End Class

Imports Tortenix.Core

''' <summary>
''' Lookup row of ReportTechnique as the data proxy's local table holds it; the field names match
''' syncReportTechniqueModel.
''' </summary>
Public Class LKReportTechniqueModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ReportTechnique As Guid

    Public Property TechniqueDsc As String

    Public Property ReportTechniqueCategory As Guid

    Public Property CategoryDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportTechnique
        End Get
    End Property

End Class

Imports Tortenix.Core

''' <summary>
''' Lookup row of ReportTechniqueLevel as the data proxy's local table holds it; the field names match
''' syncReportTechniqueLevelModel.
''' </summary>
Public Class LKReportTechniqueLevelModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ReportTechniqueLevel As Guid

    Public Property ReportTechnique As Guid

    Public Property ReportLevel As Guid

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportTechniqueLevel
        End Get
    End Property

End Class

Imports Tortenix.Core

''' <summary>
''' Lookup row of ReportTechniqueCategory as the data proxy's local table holds it; the field names match
''' syncReportTechniqueCategoryModel.
''' </summary>
Public Class LKReportTechniqueCategoryModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ReportTechniqueCategory As Guid

    Public Property CategoryDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportTechniqueCategory
        End Get
    End Property

End Class

Imports Tortenix.Core

''' <summary>
''' Lookup row of ReportLevel as the data proxy's local table holds it; the field names match
''' syncReportLevelModel.
''' </summary>
Public Class LKReportLevelModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ReportLevel As Guid

    Public Property LevelDsc As String

    Public Property Position As Integer

    Public Property NumericValue As Integer

    Public Property ColourHex As String

    Public Property Colour As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportLevel
        End Get
    End Property

End Class

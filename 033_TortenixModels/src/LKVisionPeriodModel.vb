Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionPeriod as the data proxy's local table holds it; the field names match
''' syncVisionPeriodModel.
''' </summary>
Public Class LKVisionPeriodModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionPeriod As Guid

    Public Property VisionPeriodDsc As String

    Public Property FromDate As DateTime

    Public Property ToDate As DateTime

    Public Property Focus As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionPeriod
        End Get
    End Property

End Class

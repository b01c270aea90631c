''' <summary>
''' Lookup row for a level, exposed through ILKRowBaseModel by ID and Archive.
''' </summary>
Public Class LKActivityLevelModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements ILKRowBaseModel
    Public Property ActivityLevel As System.Guid
    Public Property ActivityLevelDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' The Activity Level holds a list of Levels for each Activity
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the ActivityLevel key, so ID and key always hold the same value.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ActivityLevel
        End Get
    End Property

End Class

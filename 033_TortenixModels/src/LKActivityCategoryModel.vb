''' <summary>
''' Lookup row for a category, exposed through ILKRowBaseModel by ID and Archive.
''' </summary>
Public Class LKActivityCategoryModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements ILKRowBaseModel
    Public Property ActivityCategory As System.Guid
    Public Property ActivityCategoryDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' The Activity Category holds a list of Categories for each Activity
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the ActivityCategory key, so ID and key always hold the same value.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ActivityCategory
        End Get
    End Property

End Class

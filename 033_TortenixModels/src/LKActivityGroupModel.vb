''' <summary>
''' Lookup row for a group, exposed through ILKRowBaseModel by ID and Archive.
''' </summary>
Public Class LKActivityGroupModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements ILKRowBaseModel
    Public Property ActivityGroup As System.Guid
    Public Property ActivityGroupDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' The Activity Group holds a list of Groups for each Activity
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the ActivityGroup key, so ID and key always hold the same value.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ActivityGroup
        End Get
    End Property

End Class

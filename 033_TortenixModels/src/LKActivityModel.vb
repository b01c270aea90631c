''' <summary>
''' Lookup row for an activity, exposed through ILKRowBaseModel by ID and Archive.
''' </summary>
Public Class LKActivityModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements ILKRowBaseModel
    Public Property Activity As System.Guid
    Public Property ActivityDsc As String
    ''' <summary>
    ''' Nullable, so a row can exist with no group or default subject.
    ''' </summary>
    Public Property ActivityGroup As System.Guid?
    Public Property DefaultSubject As System.Guid?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' The Activity holds a list of Activities for the Organisation
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns the Activity key, so ID and key always hold the same value.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Activity
        End Get
    End Property

End Class

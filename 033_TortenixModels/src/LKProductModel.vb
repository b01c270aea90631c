''' <summary>
''' Product row with a name. Its read-only interface ID returns ProductID, so the key has a single
''' source, and Archive is a settable flag.
''' </summary>
Public Class LKProductModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements ILKRowBaseModel

    Public Property ProductID As Guid
    Public Property ProductName As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ProductID
        End Get
    End Property
End Class

''' <summary>
''' Extends the change-tracking model with a read-only Guid ID and a settable Archive flag.
''' </summary>
Public Interface ILKRowBaseModel
    Inherits IBaseModel
    ReadOnly Property ID As Guid
    Property Archive As Boolean
End Interface

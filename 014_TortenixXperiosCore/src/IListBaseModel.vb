''' <summary>
''' Marker interface that adds no members to IBaseModel.
''' </summary>
Public Interface IListBaseModel
    Inherits IBaseModel
End Interface

' A lookup-row model that adds a read-only Guid ID and an Archive flag.
Imports Tortenix.Core.DataEnums

Public Interface ILKRowBaseModel
    Inherits IBaseModel

    ReadOnly Property ID() As Guid

    Property Archive() As Boolean

End Interface

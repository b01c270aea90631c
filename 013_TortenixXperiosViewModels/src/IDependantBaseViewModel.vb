' Contract for a view model wrapping one model of type T, with object state, show flag, defaults
' and change hooks.
Imports Tortenix.Xperios.Core

Public Interface IDependantBaseViewModel(Of T As IBaseModel)

    Property ItemModel As T
    Property ObjectState As DataEnums.ObjectStateEnum
    ReadOnly Property ShowItem As Boolean

    Sub ItemModified(PropertyName As String)
    Sub SetDefaults()
    Sub PropertyModified(PropertyName As String)

End Interface

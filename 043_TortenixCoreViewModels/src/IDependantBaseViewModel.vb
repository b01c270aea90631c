''' <summary>
''' Generic over the model type, which must implement IBaseModel, so ItemModel is strongly typed.
''' </summary>
Partial Public Interface IDependantBaseViewModel(Of T As IBaseModel)
  'Used when a table is partially loaded to display the detail in the main List. e.g. Requisition Details in the Requisition Form.

  Property ItemModel As T

  Property ObjectState As DataEnums.ObjectStateEnum
  ReadOnly Property ShowItem As Boolean
  Property IsSelected As Boolean

  Sub ItemModified(ByVal PropertyName As String)

  Sub SetDefaults()

  Sub PropertyModified(ByVal PropertyName As String)


End Interface

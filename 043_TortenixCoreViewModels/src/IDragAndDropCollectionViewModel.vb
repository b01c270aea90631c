Partial Public Interface IDragAndDropCollectionViewModel
  ''' <summary>
  ''' Command which will run - probably code will be manual in class unless it is bulk tyopes e.g. IListItembaseViewModel or DialogwindowBaseViewModel with standard ITemdroppedCode
  ''' </summary>
  ReadOnly Property DropCommandCommand As Object
  ''' <summary>
  ''' Settable, unlike the read-only drop command above.
  ''' </summary>
  Property AllowDrag As Boolean

End Interface

Partial Public Interface IDragAndDropViewModel


End Interface

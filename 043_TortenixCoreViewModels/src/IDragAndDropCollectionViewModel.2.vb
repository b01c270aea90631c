Partial Public Interface IDragAndDropCollectionViewModel


End Interface

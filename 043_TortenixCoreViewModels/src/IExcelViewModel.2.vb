Partial Public Interface IExcelViewModel


End Interface

Partial Public Interface IHelpManager


End Interface

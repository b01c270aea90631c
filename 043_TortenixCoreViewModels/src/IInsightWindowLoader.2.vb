Partial Public Interface IInsightWindowLoader


End Interface

Partial Public Interface IDisplayPanelChild


End Interface

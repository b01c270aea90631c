' Lets a display panel child be handed its view model as data context.
Partial Public Interface IDisplayPanelChild
  Sub SetDataContext(ByVal ViewModel As Object)
End Interface

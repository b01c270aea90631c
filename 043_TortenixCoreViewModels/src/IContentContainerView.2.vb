''' <summary>
''' View-side contract; content is passed as Object, so any view type fits.
''' </summary>
Partial Public Interface IContentContainerView


End Interface

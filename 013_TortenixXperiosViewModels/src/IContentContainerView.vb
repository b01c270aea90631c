''' <summary>
''' View-side contract; content is passed as Object, so any view type fits.
''' </summary>
Public Interface IContentContainerView

    Sub SetTaskPanel(Content As Object)
    Sub Clear()

End Interface

''' <summary>
''' Empty code-behind class for the designer view, declaring no members or event handlers.
''' </summary>
Public Class InsightDesignerView

End Class

''' <summary>
''' Empty code-behind class for the sub-area ruler, declaring no members or event handlers.
''' </summary>
Public Class DesignUIRulerSubArea

End Class

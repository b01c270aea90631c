''' <summary>
''' Empty code-behind class for the band ruler, declaring no members or event handlers.
''' </summary>
Public Class DesignUIRulerBand

End Class

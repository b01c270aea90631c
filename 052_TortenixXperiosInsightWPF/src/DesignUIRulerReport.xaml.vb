''' <summary>
''' Empty code-behind class for the report ruler, declaring no members or event handlers.
''' </summary>
Public Class DesignUIRulerReport

End Class

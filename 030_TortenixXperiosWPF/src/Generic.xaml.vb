''' <summary>
''' Declares an empty code-behind class with no members or event handlers.
''' </summary>
Class Generic

End Class

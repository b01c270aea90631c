''' <summary>
''' Pairs the HTML and plain-text forms of one email template as public fields.
''' </summary>
Public Class EmailTemplatePair

    Public EmailTemplateHTML As String = ""
    Public EmailTemplatePlain As String = ""

End Class

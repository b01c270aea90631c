' Holds an HTML email template and a plain-text one, both starting as empty strings.
Imports System.Runtime.Serialization
Public Class EmailTemplatePair

    <DataMember()>
    Public Property EmailTemplateHTML As String = ""
    <DataMember()>
    Public Property EmailTemplatePlain As String = ""

End Class

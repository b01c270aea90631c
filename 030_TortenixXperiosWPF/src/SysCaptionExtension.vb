Imports System.Windows.Markup

''' <summary>
''' A caption of the views read like ResW: "LPResources.CaptionSearchText" is the string
''' CaptionSearchText of LPResources.resx.
''' </summary>
<MarkupExtensionReturnType(GetType(String))>
Public Class SysCaptionExtension
    Inherits ResWExtension

    Public Sub New(Key As String)
        MyBase.New(Key)
    End Sub

End Class

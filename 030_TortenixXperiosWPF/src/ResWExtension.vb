Imports System.Resources
Imports System.Windows.Markup

''' <summary>
''' Reads a string of this assembly's resources for the views: "LPResources.MenuTextSelect" is the string
''' MenuTextSelect of LPResources.resx.
''' </summary>
<MarkupExtensionReturnType(GetType(String))>
Public Class ResWExtension
    Inherits MarkupExtension

    Public Sub New(Key As String)
        Me.Key = Key
    End Sub

    Public Property Key As String

    Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
        Dim Dot = Key.IndexOf("."c)
        Dim Manager As New ResourceManager(GetType(ResWExtension).Namespace & "." & Key.Substring(0, Dot), GetType(ResWExtension).Assembly)
        Return Manager.GetString(Key.Substring(Dot + 1))
    End Function

End Class

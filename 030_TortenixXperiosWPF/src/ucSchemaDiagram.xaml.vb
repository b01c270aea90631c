Imports System.Windows

''' <summary>
''' No code-behind logic; the diagram is declared in the XAML.
''' </summary>
Public Class ucSchemaDiagram
    Inherits UserControlBaseView

End Class

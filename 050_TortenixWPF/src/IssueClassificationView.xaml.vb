Imports System.Windows
Imports Tortenix.Core.WPF
''' <summary>
''' Base class must stay UserControlBaseView to match the XAML root element.
''' </summary>
Public Class IssueClassificationView
    Inherits UserControlBaseView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class

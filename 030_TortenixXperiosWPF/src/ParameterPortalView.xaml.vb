' Code-behind for a UserControlBaseView subclass; construction only loads its XAML markup.
Imports System.Windows.Controls

Public Class ParameterPortalView
    Inherits UserControlBaseView

    Public Sub New()
        Me.InitializeComponent()
    End Sub
End Class

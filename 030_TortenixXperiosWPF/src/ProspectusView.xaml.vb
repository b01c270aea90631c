' Constructor calls InitializeComponent, building the visual tree declared in XAML.
Imports System.Windows.Controls

Public Class ProspectusView
    Inherits UserControlBaseView

    Public Sub New()
        Me.InitializeComponent()
    End Sub
End Class

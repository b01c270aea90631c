' Constructing this view loads its XAML markup through InitializeComponent.
Imports System.Windows.Controls

Public Class TortenixFormView
    Inherits UserControlBaseView

    Public Sub New()
        Me.InitializeComponent()
    End Sub


End Class

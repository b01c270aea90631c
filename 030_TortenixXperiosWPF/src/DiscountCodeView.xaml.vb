' Code-behind for a UserControlBaseView whose constructor only loads its XAML-defined content.
Imports Tortenix.Xperios.ViewModels
Imports System.Windows.Controls

Partial Public Class DiscountCodeView
    Inherits UserControlBaseView

    Public Sub New()
        Me.InitializeComponent()
    End Sub

End Class

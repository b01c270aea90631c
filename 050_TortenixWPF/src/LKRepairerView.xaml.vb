' Code-behind for an LKBaseView subclass whose layout lives in XAML.
Imports Tortenix.Core.WPF

Public Class LKRepairerView
    Inherits LKBaseView

    ''' <summary>
    ''' The constructor only loads the companion markup through InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class

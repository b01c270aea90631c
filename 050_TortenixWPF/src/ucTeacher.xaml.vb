' Code-behind for a view derived from UserControlBaseView; construction simply loads its XAML
' layout.
Imports Tortenix.Core.WPF

Partial Public Class ucTeacher
    Inherits UserControlBaseView

    Public Sub New()
        InitializeComponent()
    End Sub

End Class

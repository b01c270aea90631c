' Code-behind for a view derived from LKBaseView and defined in XAML.
Imports Tortenix.Core.WPF

Public Class LKResourceLocationView
    Inherits LKBaseView

    ''' <summary>
    ''' The markup is loaded here, so the named elements exist after construction.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class

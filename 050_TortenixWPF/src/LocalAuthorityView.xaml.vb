Imports Tortenix.Core
Imports Tortenix.Core.WPF
Imports Tortenix.ViewModels

Public Class LocalAuthorityView
    Inherits UserControlBaseView

    ''' <summary>
    ''' Tab0_Col0 is Nothing until InitializeComponent loads the XAML.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class

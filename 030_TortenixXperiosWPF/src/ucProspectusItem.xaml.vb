Public Class ucProspectusItem
    Inherits UserControlBaseView
    ''' <summary>
    ''' This loads the XAML layout, which holds only an empty grid.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class

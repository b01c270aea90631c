Public Class ucVirtualGrid
    Inherits UserControlBaseView

    ''' <summary>
    ''' IGDataGrid and LayoutRootGrid stay Nothing until InitializeComponent has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class

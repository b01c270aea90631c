''' <summary>
''' The XAML root element must stay UserControlBaseView to match this Inherits clause.
''' </summary>
Public Class ucServiceTypeDefaultImages
    Inherits UserControlBaseView
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class

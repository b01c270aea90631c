Public Class SMSManagerView
    Inherits UserControlBaseView

    ''' <summary>
    ''' lbTortenixFormItems is created by InitializeComponent, so use it only after this call.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class

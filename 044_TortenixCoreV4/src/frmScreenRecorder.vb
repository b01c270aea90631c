Public Class frmScreenRecorder

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must follow InitializeComponent, which creates tbManager; before that call it is
        ' Nothing.
        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32
        Me.Icon = StyleManager.Icon

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

End Class

Public Class VATCodeView

#Region " Constructor "
    Public Sub New()
        MyBase.New()						' This call is required by the designer.
        ' Tab0_Col0 is set during this call and is Nothing before it.
        Me.InitializeComponent()			' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

End Class

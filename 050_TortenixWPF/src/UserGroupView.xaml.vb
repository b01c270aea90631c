Public Class UserGroupView

#Region " Constructor "
    Public Sub New()
        MyBase.New()						' This call is required by the designer.
        ' A loaded flag guards this call, so repeating it does nothing.
        Me.InitializeComponent()			' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

End Class

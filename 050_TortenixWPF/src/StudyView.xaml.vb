Public Class StudyView

#Region " Constructor "
    Public Sub New()
        MyBase.New()						' This call is required by the designer.
        ' Links the three tab grids; a second call returns without reloading the layout.
        Me.InitializeComponent()			' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

End Class

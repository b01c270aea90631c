Public Class SubjectView

#Region " Constructor "
    Public Sub New()
        MyBase.New()						' This call is required by the designer.
        ' Tab0_Col0 stays Nothing until this loads the layout and links it.
        Me.InitializeComponent()			' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

End Class

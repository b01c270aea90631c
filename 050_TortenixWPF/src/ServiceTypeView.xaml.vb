Public Class ServiceTypeView

#Region " Constructor "
    Public Sub New()
        MyBase.New()						' This call is required by the designer.
        ' Loads the layout; the role and e-mail check boxes are Nothing until then.
        Me.InitializeComponent()			' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

End Class

' Code-behind view whose constructor only loads its XAML-defined layout through
' InitializeComponent.
Partial Public Class ucSchoolSummary
    Inherits UserControlBaseView
    Public Sub New()
        InitializeComponent()
    End Sub
End Class

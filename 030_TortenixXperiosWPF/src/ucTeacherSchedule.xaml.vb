' Code-behind view adding no logic beyond loading its XAML markup on construction.
Partial Public Class ucTeacherSchedule
    Inherits UserControlBaseView
    Public Sub New()
        InitializeComponent()
    End Sub
End Class

Partial Public Class ucCurrentTasks
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Only loads the XAML; CommonTaskList gets no items or binding here.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class

' Hosts a task view by placing it in the TaskPanel content control.
Imports System.Windows.Controls


Public Class TaskContainerView
    Inherits DisplayPanelChildBaseView

    Public Sub New()
        InitializeComponent()

    End Sub

    Public Sub SetContent(TaskView As UserControl)
        TaskPanel.Content = TaskView
    End Sub
End Class

' Shows whatever task view SetContent receives inside the TaskPanel content host.
Imports System.Windows.Controls

Public Class TaskContainerView
    Inherits DisplayPanelChildBaseView


    Public Sub SetContent(TaskView As UserControl)
        TaskPanel.Content = TaskView
    End Sub

End Class

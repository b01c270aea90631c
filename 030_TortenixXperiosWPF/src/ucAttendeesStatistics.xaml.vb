' Loads the attendee statistics view's markup when it is created, on top of the shared base view.
Imports Infragistics.Windows.Themes

Public Class ucAttendeesStatistics
    Inherits UserControlBaseView

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub pieChart_SliceClick(sender As Object, e As Infragistics.Controls.Charts.SliceClickEventArgs)

    End Sub
End Class

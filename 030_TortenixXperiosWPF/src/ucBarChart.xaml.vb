' A bar chart view that takes all of its behaviour from UserControlBaseView.
Imports System.Windows.Controls

Public Class ucBarChart
    Inherits UserControlBaseView

End Class

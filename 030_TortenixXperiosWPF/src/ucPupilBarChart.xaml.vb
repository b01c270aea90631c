' A pupil bar chart view that inherits UserControlBaseView and adds no members.
Imports System.Windows.Controls

Public Class ucPupilBarChart
    Inherits UserControlBaseView

End Class

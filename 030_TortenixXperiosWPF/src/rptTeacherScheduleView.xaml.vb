Imports System.Windows.Controls

''' <summary>
''' Base type must match the XAML root element, PrintBaseView, or the build fails.
''' </summary>
Public Class rptTeacherScheduleView
    Inherits PrintBaseView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class

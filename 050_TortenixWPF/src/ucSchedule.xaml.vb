Imports System.Windows.Controls

''' <summary>
''' Typed search text reaches SearchText only 500 ms after the last keystroke.
''' </summary>
Public Class ucSchedule
    Inherits UserControl
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

End Class

Imports System.Windows.Controls
Imports Infragistics.Controls.Schedules

Public Class ucDiaryDisplay
    Inherits UserControl
    ''' <summary>
    ''' Named parts such as dataManager stay null until InitializeComponent runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub
End Class

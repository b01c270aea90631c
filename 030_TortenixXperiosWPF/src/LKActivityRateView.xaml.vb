Imports System.Windows.Controls

Partial Public Class LKActivityRateView
    Inherits LKBaseView

    ''' <summary>
    ''' Named controls from the XAML stay Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


End Class

Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Interaction logic for TortenixAnalysisWelcome.xaml
''' </summary>
Partial Public Class TortenixAnalysisWelcome

    ''' <summary>
    ''' Snapping to device pixels keeps the welcome text edges crisp instead of blurred across
    ''' pixels.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SnapsToDevicePixels = True

    End Sub
End Class

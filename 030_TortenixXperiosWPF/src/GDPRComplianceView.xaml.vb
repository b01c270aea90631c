Imports Infragistics.Windows.DataPresenter

''' <summary>
''' Interaction logic for GDPRComplianceView.xaml
''' </summary>

Partial Public Class GDPRComplianceView
    ''' <summary>
    ''' dgRetension is null until InitializeComponent runs; touch it only afterwards.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class

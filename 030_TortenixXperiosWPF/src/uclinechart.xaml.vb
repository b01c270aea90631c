Imports Infragistics.Controls.Charts

Partial Public Class ucLineChart
    Inherits UserControlBaseView
    ''' <summary>
    ''' The named legend, chart and axes exist only after InitializeComponent runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


End Class

' Stands in for members of the commercial WPF control library (Infragistics.Controls.Charts, Infragistics theming)
' that the V5 views (050) name in XAML: the pie chart's OthersCategoryThreshold, the legend's Source and the Theme
' brushes set on a legend.

Namespace Infragistics.Controls.Charts

    Partial Public Class XamPieChart
        ''' <summary>Slices whose value is below this threshold are drawn as one "Others" slice.</summary>
        Public Shared ReadOnly OthersCategoryThresholdProperty As DependencyProperty = DependencyProperty.Register(
            "OthersCategoryThreshold", GetType(Double), GetType(XamPieChart), New PropertyMetadata(3.0))

        Public Property OthersCategoryThreshold As Double
            Get
                Return CDbl(GetValue(OthersCategoryThresholdProperty))
            End Get
            Set(value As Double)
                SetValue(OthersCategoryThresholdProperty, value)
            End Set
        End Property
    End Class

    Partial Public Class ItemLegend
        ''' <summary>The pie chart whose slices the legend lists: setting it makes this the chart's Legend.</summary>
        Public Shared ReadOnly SourceProperty As DependencyProperty = DependencyProperty.Register(
            "Source", GetType(XamPieChart), GetType(ItemLegend), New PropertyMetadata(Nothing, AddressOf OnSourceChanged))

        Public Property Source As XamPieChart
            Get
                Return DirectCast(GetValue(SourceProperty), XamPieChart)
            End Get
            Set(value As XamPieChart)
                SetValue(SourceProperty, value)
            End Set
        End Property

        Private Shared Sub OnSourceChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim legend = DirectCast(d, ItemLegend)
            Dim oldChart = TryCast(e.OldValue, XamPieChart)
            If oldChart IsNot Nothing AndAlso oldChart.Legend Is legend Then oldChart.Legend = Nothing
            Dim newChart = TryCast(e.NewValue, XamPieChart)
            If newChart IsNot Nothing Then newChart.Legend = legend
        End Sub
    End Class

End Namespace

Namespace Infragistics

    ''' <summary>Brushes of the library's theme, attached to any element.</summary>
    Public NotInheritable Class Theme
        Private Sub New()
        End Sub

        Public Shared ReadOnly BrushProperty As DependencyProperty = DependencyProperty.RegisterAttached(
            "Brush", GetType(Brush), GetType(Theme), New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.Inherits))

        Public Shared ReadOnly ForegroundBrushProperty As DependencyProperty = DependencyProperty.RegisterAttached(
            "ForegroundBrush", GetType(Brush), GetType(Theme), New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.Inherits))

        Public Shared Function GetBrush(element As DependencyObject) As Brush
            Return DirectCast(element.GetValue(BrushProperty), Brush)
        End Function

        Public Shared Sub SetBrush(element As DependencyObject, value As Brush)
            element.SetValue(BrushProperty, value)
        End Sub

        Public Shared Function GetForegroundBrush(element As DependencyObject) As Brush
            Return DirectCast(element.GetValue(ForegroundBrushProperty), Brush)
        End Function

        Public Shared Sub SetForegroundBrush(element As DependencyObject, value As Brush)
            element.SetValue(ForegroundBrushProperty, value)
        End Sub
    End Class

End Namespace

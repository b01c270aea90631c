' Stands in for the charts of the commercial WPF control library (Infragistics.Controls.Charts: XamDataChart with its
' axes, series and overlays, XamPieChart, legends), which can't be had: controls that hold the chart's settings and
' data as dependency properties, for XAML to bind; they draw nothing.
Imports System.Windows.Input

Namespace Infragistics.Controls.Charts

    Public Enum SeriesHighlightingMode
        Auto
        None
        Items
        Series
        FadeOthers
    End Enum

    ''' <summary>Base of the legends.</summary>
    Public Class LegendBase
        Inherits ContentControl
    End Class

    Public Class Legend
        Inherits LegendBase
    End Class

    Public Class ItemLegend
        Inherits LegendBase
    End Class

    ''' <summary>Settings of an axis' labels.</summary>
    Public Class AxisLabelSettings
        Inherits DependencyObject

        Public Shared ReadOnly ExtentProperty As DependencyProperty = DependencyProperty.Register(
            "Extent", GetType(Double), GetType(AxisLabelSettings), New PropertyMetadata(Double.NaN))

        Public Property Extent As Double
            Get
                Return CDbl(GetValue(ExtentProperty))
            End Get
            Set(value As Double)
                SetValue(ExtentProperty, value)
            End Set
        End Property
    End Class

    ''' <summary>Base of the axes: a Label (text or format) and the label settings.</summary>
    Public Class Axis
        Inherits Control

        Public Shared ReadOnly LabelProperty As DependencyProperty = DependencyProperty.Register(
            "Label", GetType(Object), GetType(Axis), New PropertyMetadata(Nothing))

        Public Shared ReadOnly LabelSettingsProperty As DependencyProperty = DependencyProperty.Register(
            "LabelSettings", GetType(AxisLabelSettings), GetType(Axis), New PropertyMetadata(Nothing))

        Public Property Label As Object
            Get
                Return GetValue(LabelProperty)
            End Get
            Set(value As Object)
                SetValue(LabelProperty, value)
            End Set
        End Property

        Public Property LabelSettings As AxisLabelSettings
            Get
                Return DirectCast(GetValue(LabelSettingsProperty), AxisLabelSettings)
            End Get
            Set(value As AxisLabelSettings)
                SetValue(LabelSettingsProperty, value)
            End Set
        End Property
    End Class

    ''' <summary>An axis of items (categories) taken from ItemsSource.</summary>
    Public Class CategoryAxisBase
        Inherits Axis

        Public Shared ReadOnly ItemsSourceProperty As DependencyProperty = DependencyProperty.Register(
            "ItemsSource", GetType(IEnumerable), GetType(CategoryAxisBase), New PropertyMetadata(Nothing))

        Public Property ItemsSource As IEnumerable
            Get
                Return DirectCast(GetValue(ItemsSourceProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property
    End Class

    Public Class CategoryXAxis
        Inherits CategoryAxisBase
    End Class

    Public Class CategoryYAxis
        Inherits CategoryAxisBase
    End Class

    ''' <summary>An axis of dates read off ItemsSource's DateTimeMemberPath.</summary>
    Public Class TimeXAxis
        Inherits CategoryAxisBase

        Public Shared ReadOnly DateTimeMemberPathProperty As DependencyProperty = DependencyProperty.Register(
            "DateTimeMemberPath", GetType(String), GetType(TimeXAxis), New PropertyMetadata(Nothing))

        Public Property DateTimeMemberPath As String
            Get
                Return CStr(GetValue(DateTimeMemberPathProperty))
            End Get
            Set(value As String)
                SetValue(DateTimeMemberPathProperty, value)
            End Set
        End Property
    End Class

    ''' <summary>A numeric axis from MinimumValue to MaximumValue.</summary>
    Public Class NumericAxisBase
        Inherits Axis

        Public Shared ReadOnly MinimumValueProperty As DependencyProperty = DependencyProperty.Register(
            "MinimumValue", GetType(Double), GetType(NumericAxisBase), New PropertyMetadata(Double.NaN))

        Public Shared ReadOnly MaximumValueProperty As DependencyProperty = DependencyProperty.Register(
            "MaximumValue", GetType(Double), GetType(NumericAxisBase), New PropertyMetadata(Double.NaN))

        Public Shared ReadOnly FormatNumberOnAbbreviatedAxisProperty As DependencyProperty = DependencyProperty.Register(
            "FormatNumberOnAbbreviatedAxis", GetType(Boolean), GetType(NumericAxisBase), New PropertyMetadata(False))

        Public Property MinimumValue As Double
            Get
                Return CDbl(GetValue(MinimumValueProperty))
            End Get
            Set(value As Double)
                SetValue(MinimumValueProperty, value)
            End Set
        End Property

        Public Property MaximumValue As Double
            Get
                Return CDbl(GetValue(MaximumValueProperty))
            End Get
            Set(value As Double)
                SetValue(MaximumValueProperty, value)
            End Set
        End Property

        Public Property FormatNumberOnAbbreviatedAxis As Boolean
            Get
                Return CBool(GetValue(FormatNumberOnAbbreviatedAxisProperty))
            End Get
            Set(value As Boolean)
                SetValue(FormatNumberOnAbbreviatedAxisProperty, value)
            End Set
        End Property
    End Class

    Public Class NumericXAxis
        Inherits NumericAxisBase
    End Class

    Public Class NumericYAxis
        Inherits NumericAxisBase
    End Class

    ''' <summary>An axis of the members of an OLAP (pivot) data source, paired with a numeric YAxis.</summary>
    Public Class OlapXAxis
        Inherits Axis

        Public Shared ReadOnly DataSourceProperty As DependencyProperty = DependencyProperty.Register(
            "DataSource", GetType(Object), GetType(OlapXAxis), New PropertyMetadata(Nothing))

        Public Shared ReadOnly YAxisProperty As DependencyProperty = DependencyProperty.Register(
            "YAxis", GetType(NumericYAxis), GetType(OlapXAxis), New PropertyMetadata(Nothing))

        Public Property DataSource As Object
            Get
                Return GetValue(DataSourceProperty)
            End Get
            Set(value As Object)
                SetValue(DataSourceProperty, value)
            End Set
        End Property

        Public Property YAxis As NumericYAxis
            Get
                Return DirectCast(GetValue(YAxisProperty), NumericYAxis)
            End Get
            Set(value As NumericYAxis)
                SetValue(YAxisProperty, value)
            End Set
        End Property
    End Class

    Public Class AxisCollection
        Inherits ObservableCollection(Of Axis)
    End Class

    ''' <summary>Base of the series: ItemsSource with the member paths it reads, on its axes.</summary>
    Public Class Series
        Inherits Control

        Public Shared ReadOnly ItemsSourceProperty As DependencyProperty = DependencyProperty.Register(
            "ItemsSource", GetType(IEnumerable), GetType(Series), New PropertyMetadata(Nothing))

        Public Shared ReadOnly TitleProperty As DependencyProperty = DependencyProperty.Register(
            "Title", GetType(Object), GetType(Series), New PropertyMetadata(Nothing))

        Public Shared ReadOnly BrushProperty As DependencyProperty = DependencyProperty.Register(
            "Brush", GetType(Brush), GetType(Series), New PropertyMetadata(Nothing))

        Public Property ItemsSource As IEnumerable
            Get
                Return DirectCast(GetValue(ItemsSourceProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property

        Public Property Title As Object
            Get
                Return GetValue(TitleProperty)
            End Get
            Set(value As Object)
                SetValue(TitleProperty, value)
            End Set
        End Property

        Public Property Brush As Brush
            Get
                Return DirectCast(GetValue(BrushProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BrushProperty, value)
            End Set
        End Property
    End Class

    Public Class SeriesCollection
        Inherits ObservableCollection(Of Series)
    End Class

    ''' <summary>A line across the chart between Minimum and Maximum of its axis.</summary>
    Public Class ValueOverlay
        Inherits Series

        Public Shared ReadOnly MinimumProperty As DependencyProperty = DependencyProperty.Register(
            "Minimum", GetType(Double), GetType(ValueOverlay), New PropertyMetadata(Double.NaN))

        Public Shared ReadOnly MaximumProperty As DependencyProperty = DependencyProperty.Register(
            "Maximum", GetType(Double), GetType(ValueOverlay), New PropertyMetadata(Double.NaN))

        Public Shared ReadOnly ThicknessProperty As DependencyProperty = DependencyProperty.Register(
            "Thickness", GetType(Double), GetType(ValueOverlay), New PropertyMetadata(1.0))

        Public Shared ReadOnly AxisProperty As DependencyProperty = DependencyProperty.Register(
            "Axis", GetType(Axis), GetType(ValueOverlay), New PropertyMetadata(Nothing))

        Public Property Minimum As Double
            Get
                Return CDbl(GetValue(MinimumProperty))
            End Get
            Set(value As Double)
                SetValue(MinimumProperty, value)
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return CDbl(GetValue(MaximumProperty))
            End Get
            Set(value As Double)
                SetValue(MaximumProperty, value)
            End Set
        End Property

        Public Property Thickness As Double
            Get
                Return CDbl(GetValue(ThicknessProperty))
            End Get
            Set(value As Double)
                SetValue(ThicknessProperty, value)
            End Set
        End Property

        Public Property Axis As Axis
            Get
                Return DirectCast(GetValue(AxisProperty), Axis)
            End Get
            Set(value As Axis)
                SetValue(AxisProperty, value)
            End Set
        End Property
    End Class

    ''' <summary>The data chart: axes, series and overlays over ItemsSource, with a legend and a visible window.</summary>
    Public Class XamDataChart
        Inherits Control

        Public Shared ReadOnly ItemsSourceProperty As DependencyProperty = DependencyProperty.Register(
            "ItemsSource", GetType(IEnumerable), GetType(XamDataChart), New PropertyMetadata(Nothing))

        Public Shared ReadOnly LegendProperty As DependencyProperty = DependencyProperty.Register(
            "Legend", GetType(LegendBase), GetType(XamDataChart), New PropertyMetadata(Nothing))

        Public Shared ReadOnly HighlightingModeProperty As DependencyProperty = DependencyProperty.Register(
            "HighlightingMode", GetType(SeriesHighlightingMode), GetType(XamDataChart), New PropertyMetadata(SeriesHighlightingMode.Auto))

        Public Shared ReadOnly ThicknessProperty As DependencyProperty = DependencyProperty.Register(
            "Thickness", GetType(Double), GetType(XamDataChart), New PropertyMetadata(1.0))

        Public Shared ReadOnly WindowMinimumProperty As DependencyProperty = DependencyProperty.Register(
            "WindowMinimum", GetType(Double), GetType(XamDataChart), New PropertyMetadata(Double.NaN))

        Public Shared ReadOnly WindowMaximumProperty As DependencyProperty = DependencyProperty.Register(
            "WindowMaximum", GetType(Double), GetType(XamDataChart), New PropertyMetadata(Double.NaN))

        Public ReadOnly Property Axes As New AxisCollection()
        Public ReadOnly Property Series As New SeriesCollection()
        Public ReadOnly Property Overlays As New SeriesCollection()

        Public Property ItemsSource As IEnumerable
            Get
                Return DirectCast(GetValue(ItemsSourceProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property

        Public Property Legend As LegendBase
            Get
                Return DirectCast(GetValue(LegendProperty), LegendBase)
            End Get
            Set(value As LegendBase)
                SetValue(LegendProperty, value)
            End Set
        End Property

        Public Property HighlightingMode As SeriesHighlightingMode
            Get
                Return CType(GetValue(HighlightingModeProperty), SeriesHighlightingMode)
            End Get
            Set(value As SeriesHighlightingMode)
                SetValue(HighlightingModeProperty, value)
            End Set
        End Property

        Public Property Thickness As Double
            Get
                Return CDbl(GetValue(ThicknessProperty))
            End Get
            Set(value As Double)
                SetValue(ThicknessProperty, value)
            End Set
        End Property

        Public Property WindowMinimum As Double
            Get
                Return CDbl(GetValue(WindowMinimumProperty))
            End Get
            Set(value As Double)
                SetValue(WindowMinimumProperty, value)
            End Set
        End Property

        Public Property WindowMaximum As Double
            Get
                Return CDbl(GetValue(WindowMaximumProperty))
            End Get
            Set(value As Double)
                SetValue(WindowMaximumProperty, value)
            End Set
        End Property
    End Class

    Public Class SliceClickEventArgs
        Inherits EventArgs

        Public Sub New(dataContext As Object, index As Integer)
            Me.DataContext = dataContext
            Me.Index = index
        End Sub

        Public ReadOnly Property DataContext As Object
        Public ReadOnly Property Index As Integer
        Public Property IsSelected As Boolean
        Public Property IsExploded As Boolean
    End Class

    ''' <summary>The pie chart: one slice per item of ItemsSource, sized by ValueMemberPath; a click raises SliceClick.</summary>
    Public Class XamPieChart
        Inherits Control

        Public Shared ReadOnly ItemsSourceProperty As DependencyProperty = DependencyProperty.Register(
            "ItemsSource", GetType(IEnumerable), GetType(XamPieChart), New PropertyMetadata(Nothing))

        Public Shared ReadOnly ValueMemberPathProperty As DependencyProperty = DependencyProperty.Register(
            "ValueMemberPath", GetType(String), GetType(XamPieChart), New PropertyMetadata(Nothing))

        Public Shared ReadOnly LabelMemberPathProperty As DependencyProperty = DependencyProperty.Register(
            "LabelMemberPath", GetType(String), GetType(XamPieChart), New PropertyMetadata(Nothing))

        Public Shared ReadOnly LegendProperty As DependencyProperty = DependencyProperty.Register(
            "Legend", GetType(LegendBase), GetType(XamPieChart), New PropertyMetadata(Nothing))

        Public Event SliceClick As EventHandler(Of SliceClickEventArgs)

        Public Property ItemsSource As IEnumerable
            Get
                Return DirectCast(GetValue(ItemsSourceProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property

        Public Property ValueMemberPath As String
            Get
                Return CStr(GetValue(ValueMemberPathProperty))
            End Get
            Set(value As String)
                SetValue(ValueMemberPathProperty, value)
            End Set
        End Property

        Public Property LabelMemberPath As String
            Get
                Return CStr(GetValue(LabelMemberPathProperty))
            End Get
            Set(value As String)
                SetValue(LabelMemberPathProperty, value)
            End Set
        End Property

        Public Property Legend As LegendBase
            Get
                Return DirectCast(GetValue(LegendProperty), LegendBase)
            End Get
            Set(value As LegendBase)
                SetValue(LegendProperty, value)
            End Set
        End Property

        ''' <summary>Raises SliceClick for the slice of the item at index.</summary>
        Protected Overridable Sub OnSliceClick(e As SliceClickEventArgs)
            RaiseEvent SliceClick(Me, e)
        End Sub
    End Class

End Namespace

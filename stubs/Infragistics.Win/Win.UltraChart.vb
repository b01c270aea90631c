' Stand-in for the commercial WinForms chart control (Infragistics.Win.UltraWinChart.UltraChart and the
' Infragistics.UltraChart.* appearance, style and preset types it uses), which can't be had. A plain
' System.Windows.Forms.Control that holds the settings the program's designers and option panels set,
' binds a DataTable/DataView, draws it as a simple chart with System.Drawing, and saves/loads its
' settings as an XML preset.

Imports System.Data
Imports System.IO
Imports System.Xml

Namespace Infragistics.UltraChart.Shared.Styles

    Public Enum ChartType
        AreaChart
        BarChart
        ColumnChart
        LineChart
        PieChart
        ScatterChart
        BubbleChart
        HeatMapChart
        DoughnutChart
        StackAreaChart
        StackBarChart
        StackColumnChart
        StackLineChart
        StackSplineChart
        StackSplineAreaChart
        SplineChart
        SplineAreaChart
        StepLineChart
        StepAreaChart
        FunnelChart
        PyramidChart
        RadarChart
        AreaChart3D
        BarChart3D
        ColumnChart3D
        LineChart3D
        PieChart3D
        DoughnutChart3D
        HeatMapChart3D
        PointChart3D
        BubbleChart3D
        SplineChart3D
        SplineAreaChart3D
        Stack3DBarChart
        Stack3DColumnChart
        CylinderBarChart3D
        CylinderColumnChart3D
        CylinderStackBarChart3D
        CylinderStackColumnChart3D
        FunnelChart3D
        PyramidChart3D
        ConeChart3D
    End Enum

    Public Enum TextOrientation
        Horizontal
        VerticalLeftFacing
        VerticalRightFacing
        Custom
    End Enum

    Public Enum LineDrawStyle
        Solid
        Dash
        Dot
        DashDot
        DashDotDot
    End Enum

    Public Enum AxisLabelLayoutBehaviors
        None
        Auto
        UseCollection
    End Enum

    Public Enum AxisTickStyle
        Percentage
        DataInterval
        Smart
    End Enum

    Public Enum PaintElementType
        None
        SolidFill
        Gradient
        Hatch
        Texture
        Image
        CustomBrush
    End Enum

    Public Enum GradientStyle
        None
        Horizontal
        Vertical
        ForwardDiagonal
        BackwardDiagonal
        Circular
        Elliptical
    End Enum

    Public Enum ChartTypeData
        DefaultData
        [Default] = DefaultData
        RowData
        ColumnData
    End Enum

    Public Enum ColorModels
        LinearRange
        CustomLinear
        CustomRandom
        CustomSkin
        PureRandom
        Grayscale
        Office2007Style
    End Enum

End Namespace

Namespace Infragistics.UltraChart.Resources.Appearance

    ''' <summary>How one chart element is filled and outlined.</summary>
    Public Class PaintElement
        Public Property ElementType As Infragistics.UltraChart.Shared.Styles.PaintElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.SolidFill
        Public Property Fill As Color = Color.Empty
        Public Property FillStopColor As Color = Color.Empty
        Public Property FillGradientStyle As Infragistics.UltraChart.Shared.Styles.GradientStyle = Infragistics.UltraChart.Shared.Styles.GradientStyle.None
        Public Property Stroke As Color = Color.Empty
        Public Property StrokeWidth As Integer = 1

        Public Function CreateBrush(ByVal bounds As Rectangle, ByVal fallback As Color) As Brush
            Dim c As Color = If(Fill.IsEmpty, fallback, Fill)
            If ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.Gradient AndAlso Not FillStopColor.IsEmpty AndAlso bounds.Width > 0 AndAlso bounds.Height > 0 Then
                Dim mode As Drawing2D.LinearGradientMode = Drawing2D.LinearGradientMode.Vertical
                Select Case FillGradientStyle
                    Case Infragistics.UltraChart.Shared.Styles.GradientStyle.Horizontal : mode = Drawing2D.LinearGradientMode.Horizontal
                    Case Infragistics.UltraChart.Shared.Styles.GradientStyle.ForwardDiagonal : mode = Drawing2D.LinearGradientMode.ForwardDiagonal
                    Case Infragistics.UltraChart.Shared.Styles.GradientStyle.BackwardDiagonal : mode = Drawing2D.LinearGradientMode.BackwardDiagonal
                End Select
                Return New Drawing2D.LinearGradientBrush(bounds, c, FillStopColor, mode)
            End If
            Return New SolidBrush(c)
        End Function
    End Class

    Public Class PaintElementCollection
        Inherits List(Of PaintElement)
    End Class

    ''' <summary>Base of the chart's visual effects.</summary>
    Public MustInherit Class ChartEffect
        Public Property Enabled As Boolean = True
    End Class

    Public Class GradientEffect
        Inherits ChartEffect
        Public Property Style As Infragistics.UltraChart.Shared.Styles.GradientStyle = Infragistics.UltraChart.Shared.Styles.GradientStyle.Vertical
    End Class

    Public Class EffectsCollection
        Inherits List(Of ChartEffect)
    End Class

    Public Class EffectsAppearance
        Public ReadOnly Property Effects As New EffectsCollection
        Public Property Enabled As Boolean = True
    End Class

    Public Class LabelLayoutAppearance
        Public Property Behavior As Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
    End Class

    ''' <summary>What item labels and series labels of an axis share.</summary>
    Public MustInherit Class AxisLabelAppearanceBase
        Public Property Visible As Boolean = True
        Public Property Font As Font = New Font("Verdana", 7.0!)
        Public Property FontColor As Color = Color.DimGray
        Public Property HorizontalAlign As StringAlignment = StringAlignment.Near
        Public Property VerticalAlign As StringAlignment = StringAlignment.Center
        Public Property Orientation As Infragistics.UltraChart.Shared.Styles.TextOrientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Public ReadOnly Property Layout As New LabelLayoutAppearance
    End Class

    Public Class AxisSeriesLabelAppearance
        Inherits AxisLabelAppearanceBase
        Public Property FormatString As String = "<SERIES_LABEL>"
    End Class

    Public Class AxisLabelAppearance
        Inherits AxisLabelAppearanceBase
        Public Property ItemFormatString As String = "<ITEM_LABEL>"
        Public ReadOnly Property SeriesLabels As New AxisSeriesLabelAppearance
    End Class

    Public Class GridLinesAppearance
        Public Property Visible As Boolean = True
        Public Property AlphaLevel As Byte = 255
        Public Property Color As Color = Color.Gainsboro
        Public Property DrawStyle As Infragistics.UltraChart.Shared.Styles.LineDrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Public Property Thickness As Integer = 1
    End Class

    Public Class AxisAppearance
        Public Property Visible As Boolean = True
        ''' <summary>Room in pixels the axis keeps for its labels.</summary>
        Public Property Extent As Integer = 40
        Public Property LineThickness As Integer = 1
        Public Property LineColor As Color = Color.Black
        Public Property TickmarkInterval As Double = 0
        Public Property TickmarkStyle As Infragistics.UltraChart.Shared.Styles.AxisTickStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Public ReadOnly Property Labels As New AxisLabelAppearance
        Public ReadOnly Property MajorGridLines As New GridLinesAppearance
        Public ReadOnly Property MinorGridLines As New GridLinesAppearance With {.Visible = False, .Color = Color.LightGray}
    End Class

    Public Class AxisCollection
        Public ReadOnly Property X As New AxisAppearance
        Public ReadOnly Property Y As New AxisAppearance
        Public ReadOnly Property Z As New AxisAppearance With {.Visible = False}
        Public ReadOnly Property X2 As New AxisAppearance With {.Visible = False}
        Public ReadOnly Property Y2 As New AxisAppearance With {.Visible = False}
        Public ReadOnly Property Z2 As New AxisAppearance With {.Visible = False}
        Public Property BackColor As Color = Color.Transparent
        Public Property PE As New PaintElement
    End Class

    Public Class LegendAppearance
        Public Property Visible As Boolean = False
        Public Property DataAssociation As Infragistics.UltraChart.Shared.Styles.ChartTypeData = Infragistics.UltraChart.Shared.Styles.ChartTypeData.DefaultData
        Public Property SpanPercentage As Integer = 25
    End Class

    Public Class BorderAppearance
        Public Property CornerRadius As Integer = 0
        Public Property Color As Color = Color.Black
        Public Property Thickness As Integer = 1
    End Class

    Public Class SkinAppearance
        Public Property ApplyRowWise As Boolean = True
        Public ReadOnly Property PEs As New PaintElementCollection
    End Class

    Public Class ColorAppearance
        Public Property AlphaLevel As Byte = 255
        Public Property ColorBegin As Color = Color.SteelBlue
        Public Property ColorEnd As Color = Color.DarkBlue
        Public Property ModelStyle As Infragistics.UltraChart.Shared.Styles.ColorModels = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomLinear
        Public ReadOnly Property Skin As New SkinAppearance

        ''' <summary>The colour of series <paramref name="index"/> of <paramref name="count"/>.</summary>
        Public Function GetColor(ByVal index As Integer, ByVal count As Integer) As Color
            If ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomSkin AndAlso Skin.PEs.Count > 0 Then
                Dim pe As PaintElement = Skin.PEs(index Mod Skin.PEs.Count)
                If Not pe.Fill.IsEmpty Then Return Color.FromArgb(AlphaLevel, pe.Fill)
            End If
            Dim t As Double = If(count <= 1, 0, index / (count - 1))
            Return Color.FromArgb(AlphaLevel,
                                  CInt(ColorBegin.R + (CInt(ColorEnd.R) - ColorBegin.R) * t),
                                  CInt(ColorBegin.G + (CInt(ColorEnd.G) - ColorBegin.G) * t),
                                  CInt(ColorBegin.B + (CInt(ColorEnd.B) - ColorBegin.B) * t))
        End Function
    End Class

    Public Class LineStyle
        Public Property DrawStyle As Infragistics.UltraChart.Shared.Styles.LineDrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
    End Class

    Public Class EmptyAppearance
        Public ReadOnly Property LineStyle As New LineStyle
    End Class

    Public Class DataAppearance
        Public Property RowLabelsColumn As Integer = -1
        Public Property UseRowLabelsColumn As Boolean = False
        Public Property ZeroAligned As Boolean = False
        Public Property SwapRowsAndColumns As Boolean = False
        Public ReadOnly Property EmptyStyle As New EmptyAppearance
    End Class

    Public Class TooltipsAppearance
        Public Property Font As Font = New Font("Microsoft Sans Serif", 7.8!)
        Public Property HighlightFillColor As Color = Color.DimGray
        Public Property HighlightOutlineColor As Color = Color.DarkGray
        Public Property TooltipControl As Object
        Public Property FormatString As String = "<DATA_VALUE:00.##>"
    End Class

    Public Class Transform3DAppearance
        Public Property Scale As Single = 75
        Public Property XRotation As Single = 30
        Public Property YRotation As Single = 30
        Public Property ZRotation As Single = 0
    End Class

    Public Class PieChartAppearance
        Public Property Concentric As Boolean = False
        Public Property RadiusFactor As Integer = 90
    End Class

    Public Class DoughnutChartAppearance
        Inherits PieChartAppearance
        Public Property InnerRadius As Integer = 50
    End Class

End Namespace

Namespace Infragistics.UltraChart.Core.Layers
    ''' <summary>Marks the namespace the program imports for chart layers.</summary>
    Public Interface ILayer
    End Interface
End Namespace

Namespace Infragistics.UltraChart.Core.Primitives
    ''' <summary>Marks the namespace the program imports for drawn chart primitives.</summary>
    Public MustInherit Class Primitive
    End Class
End Namespace

Namespace Infragistics.UltraChart.Data
    ''' <summary>Marks the namespace the program imports for chart data.</summary>
    Public Interface IChartDataSource
    End Interface
End Namespace

Namespace Infragistics.UltraChart.Data.Series
    ''' <summary>Marks the namespace the program imports for chart series.</summary>
    Public MustInherit Class SeriesBase
    End Class
End Namespace

Namespace Infragistics.UltraChart.Events
    ''' <summary>Marks the namespace the program imports for chart events.</summary>
    Public Class ChartDataEventArgs
        Inherits EventArgs
    End Class
End Namespace

Namespace Infragistics.UltraChart.Resources
    ''' <summary>Marks the namespace the program imports for chart resources.</summary>
    Public Interface IChartComponent
    End Interface
End Namespace

Namespace Infragistics.UltraChart.Shared
    ''' <summary>Marks the namespace the program imports for shared chart types.</summary>
    Public Interface IChartShared
    End Interface
End Namespace

Namespace Infragistics.UltraChart
    ''' <summary>Marks the root chart namespace the program imports.</summary>
    Public Interface IUltraChart
    End Interface
End Namespace

Namespace Infragistics.Win.UltraWinChart

    Public Class WinChartHelper
        Public Enum PresetType
            AllParameters
            Appearance
            Data
        End Enum
    End Class

    ''' <summary>
    ''' A chart drawn with System.Drawing from a DataTable/DataView: the row label column (or the
    ''' first text column) names the items, every numeric column is a series.
    ''' </summary>
    <ToolboxItem(True)>
    Public Class UltraChart
        Inherits Control
        Implements ISupportInitialize

        Private m_DataSource As Object
        Private m_ChartType As Infragistics.UltraChart.Shared.Styles.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property Axis As New Infragistics.UltraChart.Resources.Appearance.AxisCollection
        Public ReadOnly Property Legend As New Infragistics.UltraChart.Resources.Appearance.LegendAppearance
        Public ReadOnly Property Border As New Infragistics.UltraChart.Resources.Appearance.BorderAppearance
        Public ReadOnly Property ColorModel As New Infragistics.UltraChart.Resources.Appearance.ColorAppearance
        Public ReadOnly Property Data As New Infragistics.UltraChart.Resources.Appearance.DataAppearance
        Public ReadOnly Property Effects As New Infragistics.UltraChart.Resources.Appearance.EffectsAppearance
        Public ReadOnly Property Tooltips As New Infragistics.UltraChart.Resources.Appearance.TooltipsAppearance
        Public ReadOnly Property Transform3D As New Infragistics.UltraChart.Resources.Appearance.Transform3DAppearance
        Public ReadOnly Property DoughnutChart As New Infragistics.UltraChart.Resources.Appearance.DoughnutChartAppearance
        Public ReadOnly Property PrintDocument As New Drawing.Printing.PrintDocument

        Public Property ChartType As Infragistics.UltraChart.Shared.Styles.ChartType
            Get
                Return m_ChartType
            End Get
            Set(ByVal value As Infragistics.UltraChart.Shared.Styles.ChartType)
                m_ChartType = value
                Invalidate()
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(ByVal value As Object)
                m_DataSource = value
                Invalidate()
            End Set
        End Property

        Public Sub DataBind()
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

#Region "Presets"

        Public Sub SavePreset(ByVal fileName As String, ByVal name As String, ByVal description As String, ByVal type As WinChartHelper.PresetType)
            Using fs As New FileStream(fileName, FileMode.Create)
                SavePreset(fs, name, description, type)
            End Using
        End Sub

        Public Sub SavePreset(ByVal stream As Stream, ByVal name As String, ByVal description As String, ByVal type As WinChartHelper.PresetType)
            Dim doc As New XmlDocument
            Dim root As XmlElement = doc.CreateElement("Preset")
            root.SetAttribute("Name", name)
            root.SetAttribute("Description", description)
            root.SetAttribute("Type", type.ToString)
            doc.AppendChild(root)
            If type = WinChartHelper.PresetType.AllParameters Then
                AddValue(root, "ChartType", m_ChartType.ToString)
            End If
            If type <> WinChartHelper.PresetType.Data Then
                For Each ax In AxisList()
                    AddValue(root, "Axis." & ax.Key & ".Visible", ax.Value.Visible.ToString)
                    AddValue(root, "Axis." & ax.Key & ".Extent", ax.Value.Extent.ToString)
                    AddValue(root, "Axis." & ax.Key & ".Labels.Visible", ax.Value.Labels.Visible.ToString)
                    AddValue(root, "Axis." & ax.Key & ".Labels.SeriesLabels.Visible", ax.Value.Labels.SeriesLabels.Visible.ToString)
                    AddValue(root, "Axis." & ax.Key & ".Labels.Orientation", ax.Value.Labels.Orientation.ToString)
                Next
                AddValue(root, "Legend.Visible", Legend.Visible.ToString)
                AddValue(root, "Legend.DataAssociation", Legend.DataAssociation.ToString)
                AddValue(root, "Transform3D.Scale", Transform3D.Scale.ToString(Globalization.CultureInfo.InvariantCulture))
                AddValue(root, "DoughnutChart.Concentric", DoughnutChart.Concentric.ToString)
                AddValue(root, "ColorModel.ModelStyle", ColorModel.ModelStyle.ToString)
                AddValue(root, "ColorModel.AlphaLevel", ColorModel.AlphaLevel.ToString)
                AddValue(root, "ColorModel.ColorBegin", ColorModel.ColorBegin.ToArgb.ToString)
                AddValue(root, "ColorModel.ColorEnd", ColorModel.ColorEnd.ToArgb.ToString)
            End If
            If type <> WinChartHelper.PresetType.Appearance Then
                AddValue(root, "Data.RowLabelsColumn", Data.RowLabelsColumn.ToString)
                AddValue(root, "Data.UseRowLabelsColumn", Data.UseRowLabelsColumn.ToString)
                AddValue(root, "Data.ZeroAligned", Data.ZeroAligned.ToString)
                AddValue(root, "Data.SwapRowsAndColumns", Data.SwapRowsAndColumns.ToString)
            End If
            doc.Save(stream)
            stream.Flush()
        End Sub

        Public Sub LoadPreset(ByVal fileName As String, ByVal reset As Boolean)
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                LoadPreset(fs, reset)
            End Using
        End Sub

        ''' <summary>Applies a preset written by SavePreset; a stream the preset was just written to is read from its start.</summary>
        Public Sub LoadPreset(ByVal stream As Stream, ByVal reset As Boolean)
            If stream Is Nothing Then Throw New ArgumentNullException("stream")
            If stream.CanSeek Then stream.Position = 0
            Dim doc As New XmlDocument
            doc.Load(stream)
            For Each el As XmlElement In doc.DocumentElement.ChildNodes
                ApplyValue(el.GetAttribute("Name"), el.GetAttribute("Value"))
            Next
            Invalidate()
        End Sub

        Private Shared Sub AddValue(ByVal root As XmlElement, ByVal name As String, ByVal value As String)
            Dim el As XmlElement = root.OwnerDocument.CreateElement("Value")
            el.SetAttribute("Name", name)
            el.SetAttribute("Value", value)
            root.AppendChild(el)
        End Sub

        Private Function AxisList() As Dictionary(Of String, Infragistics.UltraChart.Resources.Appearance.AxisAppearance)
            Return New Dictionary(Of String, Infragistics.UltraChart.Resources.Appearance.AxisAppearance) From {
                {"X", Axis.X}, {"Y", Axis.Y}, {"Z", Axis.Z}, {"X2", Axis.X2}, {"Y2", Axis.Y2}, {"Z2", Axis.Z2}}
        End Function

        Private Sub ApplyValue(ByVal name As String, ByVal value As String)
            Dim parts() As String = name.Split("."c)
            If parts(0) = "Axis" AndAlso parts.Length >= 3 Then
                Dim ax As Infragistics.UltraChart.Resources.Appearance.AxisAppearance = Nothing
                If Not AxisList().TryGetValue(parts(1), ax) Then Return
                Select Case String.Join(".", parts, 2, parts.Length - 2)
                    Case "Visible" : ax.Visible = CBool(value)
                    Case "Extent" : ax.Extent = CInt(value)
                    Case "Labels.Visible" : ax.Labels.Visible = CBool(value)
                    Case "Labels.SeriesLabels.Visible" : ax.Labels.SeriesLabels.Visible = CBool(value)
                    Case "Labels.Orientation" : ax.Labels.Orientation = CType([Enum].Parse(GetType(Infragistics.UltraChart.Shared.Styles.TextOrientation), value), Infragistics.UltraChart.Shared.Styles.TextOrientation)
                End Select
                Return
            End If
            Select Case name
                Case "ChartType" : m_ChartType = CType([Enum].Parse(GetType(Infragistics.UltraChart.Shared.Styles.ChartType), value), Infragistics.UltraChart.Shared.Styles.ChartType)
                Case "Legend.Visible" : Legend.Visible = CBool(value)
                Case "Legend.DataAssociation" : Legend.DataAssociation = CType([Enum].Parse(GetType(Infragistics.UltraChart.Shared.Styles.ChartTypeData), value), Infragistics.UltraChart.Shared.Styles.ChartTypeData)
                Case "Transform3D.Scale" : Transform3D.Scale = Single.Parse(value, Globalization.CultureInfo.InvariantCulture)
                Case "DoughnutChart.Concentric" : DoughnutChart.Concentric = CBool(value)
                Case "ColorModel.ModelStyle" : ColorModel.ModelStyle = CType([Enum].Parse(GetType(Infragistics.UltraChart.Shared.Styles.ColorModels), value), Infragistics.UltraChart.Shared.Styles.ColorModels)
                Case "ColorModel.AlphaLevel" : ColorModel.AlphaLevel = CByte(value)
                Case "ColorModel.ColorBegin" : ColorModel.ColorBegin = Color.FromArgb(CInt(value))
                Case "ColorModel.ColorEnd" : ColorModel.ColorEnd = Color.FromArgb(CInt(value))
                Case "Data.RowLabelsColumn" : Data.RowLabelsColumn = CInt(value)
                Case "Data.UseRowLabelsColumn" : Data.UseRowLabelsColumn = CBool(value)
                Case "Data.ZeroAligned" : Data.ZeroAligned = CBool(value)
                Case "Data.SwapRowsAndColumns" : Data.SwapRowsAndColumns = CBool(value)
            End Select
        End Sub

#End Region

#Region "Drawing"

        Private Function GetTable() As DataTable
            If TypeOf m_DataSource Is DataTable Then Return DirectCast(m_DataSource, DataTable)
            If TypeOf m_DataSource Is DataView Then Return DirectCast(m_DataSource, DataView).ToTable
            If TypeOf m_DataSource Is DataSet AndAlso DirectCast(m_DataSource, DataSet).Tables.Count > 0 Then Return DirectCast(m_DataSource, DataSet).Tables(0)
            Return Nothing
        End Function

        Private Shared Function IsNumeric(ByVal t As Type) As Boolean
            Return t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Short) OrElse t Is GetType(Decimal) OrElse
                   t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Byte)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim table As DataTable = GetTable()
            If table Is Nothing OrElse table.Rows.Count = 0 Then Return

            Dim labelCol As Integer = If(Data.UseRowLabelsColumn AndAlso Data.RowLabelsColumn >= 0 AndAlso Data.RowLabelsColumn < table.Columns.Count, Data.RowLabelsColumn, -1)
            Dim series As New List(Of Integer)
            For i As Integer = 0 To table.Columns.Count - 1
                If i <> labelCol AndAlso IsNumeric(table.Columns(i).DataType) Then series.Add(i)
            Next
            If series.Count = 0 Then Return

            Dim left As Integer = If(Axis.Y.Visible, Axis.Y.Extent, 5)
            Dim bottom As Integer = If(Axis.X.Visible, Axis.X.Extent, 5)
            Dim legendWidth As Integer = If(Legend.Visible, Width * Legend.SpanPercentage \ 100, 0)
            Dim plot As New Rectangle(left, 5, Math.Max(1, Width - left - legendWidth - 10), Math.Max(1, Height - bottom - 10))

            Dim maxV As Double = 0, minV As Double = 0
            For Each r As DataRow In table.Rows
                For Each c As Integer In series
                    If Not IsDBNull(r(c)) Then
                        maxV = Math.Max(maxV, CDbl(r(c)))
                        minV = Math.Min(minV, CDbl(r(c)))
                    End If
                Next
            Next
            If maxV = minV Then maxV = minV + 1

            Select Case m_ChartType
                Case Infragistics.UltraChart.Shared.Styles.ChartType.PieChart, Infragistics.UltraChart.Shared.Styles.ChartType.PieChart3D,
                     Infragistics.UltraChart.Shared.Styles.ChartType.DoughnutChart, Infragistics.UltraChart.Shared.Styles.ChartType.DoughnutChart3D
                    DrawPie(g, table, series(0), plot)
                Case Infragistics.UltraChart.Shared.Styles.ChartType.LineChart, Infragistics.UltraChart.Shared.Styles.ChartType.LineChart3D,
                     Infragistics.UltraChart.Shared.Styles.ChartType.SplineChart, Infragistics.UltraChart.Shared.Styles.ChartType.SplineChart3D,
                     Infragistics.UltraChart.Shared.Styles.ChartType.StepLineChart, Infragistics.UltraChart.Shared.Styles.ChartType.StackLineChart,
                     Infragistics.UltraChart.Shared.Styles.ChartType.ScatterChart, Infragistics.UltraChart.Shared.Styles.ChartType.PointChart3D
                    DrawLines(g, table, series, plot, minV, maxV)
                Case Else
                    DrawColumns(g, table, series, plot, minV, maxV)
            End Select

            If Axis.X.Visible Then g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            If Axis.Y.Visible Then g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            If Axis.X.Visible AndAlso Axis.X.Labels.Visible Then
                Dim slot As Single = CSng(plot.Width / table.Rows.Count)
                Using b As New SolidBrush(Axis.X.Labels.FontColor)
                    For i As Integer = 0 To table.Rows.Count - 1
                        g.DrawString(RowLabel(table.Rows(i), labelCol, i), Axis.X.Labels.Font, b, plot.Left + i * slot, plot.Bottom + 2)
                    Next
                End Using
            End If
            If Axis.Y.Visible AndAlso Axis.Y.Labels.Visible Then
                Using b As New SolidBrush(Axis.Y.Labels.FontColor)
                    g.DrawString(maxV.ToString("0.##"), Axis.Y.Labels.Font, b, 2, plot.Top)
                    g.DrawString(minV.ToString("0.##"), Axis.Y.Labels.Font, b, 2, plot.Bottom - Axis.Y.Labels.Font.Height)
                End Using
            End If
            If Legend.Visible Then
                Dim y As Integer = plot.Top
                For i As Integer = 0 To series.Count - 1
                    Using b As New SolidBrush(ColorModel.GetColor(i, series.Count))
                        g.FillRectangle(b, plot.Right + 10, y, 10, 10)
                    End Using
                    g.DrawString(table.Columns(series(i)).ColumnName, Font, Brushes.Black, plot.Right + 24, y - 2)
                    y += Font.Height + 2
                Next
            End If
        End Sub

        Private Shared Function RowLabel(ByVal row As DataRow, ByVal labelCol As Integer, ByVal index As Integer) As String
            If labelCol >= 0 Then Return Convert.ToString(row(labelCol))
            For Each c As DataColumn In row.Table.Columns
                If c.DataType Is GetType(String) Then Return Convert.ToString(row(c))
            Next
            Return (index + 1).ToString
        End Function

        Private Function ValueAt(ByVal row As DataRow, ByVal col As Integer) As Double
            Return If(IsDBNull(row(col)), 0, CDbl(row(col)))
        End Function

        Private Sub DrawColumns(ByVal g As Graphics, ByVal table As DataTable, ByVal series As List(Of Integer), ByVal plot As Rectangle, ByVal minV As Double, ByVal maxV As Double)
            Dim slot As Single = CSng(plot.Width / table.Rows.Count)
            Dim barW As Single = Math.Max(1.0F, slot * 0.8F / series.Count)
            Dim zeroY As Single = CSng(plot.Bottom - (0 - minV) / (maxV - minV) * plot.Height)
            For i As Integer = 0 To table.Rows.Count - 1
                For s As Integer = 0 To series.Count - 1
                    Dim v As Double = ValueAt(table.Rows(i), series(s))
                    Dim y As Single = CSng(plot.Bottom - (v - minV) / (maxV - minV) * plot.Height)
                    Dim rect As New RectangleF(plot.Left + i * slot + slot * 0.1F + s * barW, Math.Min(y, zeroY), barW, Math.Abs(zeroY - y))
                    Using b As New SolidBrush(ColorModel.GetColor(s, series.Count))
                        g.FillRectangle(b, rect)
                    End Using
                Next
            Next
        End Sub

        Private Sub DrawLines(ByVal g As Graphics, ByVal table As DataTable, ByVal series As List(Of Integer), ByVal plot As Rectangle, ByVal minV As Double, ByVal maxV As Double)
            Dim slot As Single = CSng(plot.Width / table.Rows.Count)
            For s As Integer = 0 To series.Count - 1
                Dim pts As New List(Of PointF)
                For i As Integer = 0 To table.Rows.Count - 1
                    Dim v As Double = ValueAt(table.Rows(i), series(s))
                    pts.Add(New PointF(plot.Left + i * slot + slot / 2, CSng(plot.Bottom - (v - minV) / (maxV - minV) * plot.Height)))
                Next
                Using p As New Pen(ColorModel.GetColor(s, series.Count), 2)
                    If pts.Count > 1 Then g.DrawLines(p, pts.ToArray) Else g.DrawEllipse(p, pts(0).X - 2, pts(0).Y - 2, 4, 4)
                End Using
            Next
        End Sub

        Private Sub DrawPie(ByVal g As Graphics, ByVal table As DataTable, ByVal col As Integer, ByVal plot As Rectangle)
            Dim total As Double = 0
            For Each r As DataRow In table.Rows
                total += Math.Abs(ValueAt(r, col))
            Next
            If total = 0 Then Return
            Dim size As Integer = Math.Min(plot.Width, plot.Height)
            Dim bounds As New Rectangle(plot.Left + (plot.Width - size) \ 2, plot.Top + (plot.Height - size) \ 2, size, size)
            Dim start As Single = 0
            For i As Integer = 0 To table.Rows.Count - 1
                Dim sweep As Single = CSng(Math.Abs(ValueAt(table.Rows(i), col)) / total * 360)
                Using b As New SolidBrush(ColorModel.GetColor(i, table.Rows.Count))
                    g.FillPie(b, bounds, start, sweep)
                End Using
                start += sweep
            Next
            If m_ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.DoughnutChart OrElse m_ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.DoughnutChart3D Then
                Dim inner As Integer = size * DoughnutChart.InnerRadius \ 100
                Using b As New SolidBrush(BackColor)
                    g.FillEllipse(b, bounds.Left + (size - inner) \ 2, bounds.Top + (size - inner) \ 2, inner, inner)
                End Using
            End If
        End Sub

#End Region

    End Class

End Namespace

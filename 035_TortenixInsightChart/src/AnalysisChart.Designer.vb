Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnalysisChart
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。 
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GradientEffect1 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect()
        Me.Chart = New Infragistics.Win.UltraWinChart.UltraChart()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Chart
        '
        Me.Chart.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.Chart.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.X.Labels.FontColor = System.Drawing.Color.DimGray
        Me.Chart.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.Chart.Axis.X.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.Chart.Axis.X.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.Chart.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.Chart.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.Chart.Axis.X.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.Chart.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.X.LineThickness = 1
        Me.Chart.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.Chart.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.X.MajorGridLines.Visible = True
        Me.Chart.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.Chart.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.X.MinorGridLines.Visible = False
        Me.Chart.Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.Chart.Axis.X.Visible = True
        Me.Chart.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.Chart.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.Chart.Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.Chart.Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.Chart.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.Chart.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.Chart.Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.Chart.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.X2.LineThickness = 1
        Me.Chart.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.Chart.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.X2.MajorGridLines.Visible = True
        Me.Chart.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.Chart.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.X2.MinorGridLines.Visible = False
        Me.Chart.Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.Chart.Axis.X2.Visible = False
        Me.Chart.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        Me.Chart.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.Chart.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.Chart.Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.Chart.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.Y.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.Chart.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.Chart.Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.Chart.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.Y.LineThickness = 1
        Me.Chart.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.Chart.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.Y.MajorGridLines.Visible = True
        Me.Chart.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.Chart.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.Y.MinorGridLines.Visible = False
        Me.Chart.Axis.Y.TickmarkInterval = 50.0R
        Me.Chart.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.Chart.Axis.Y.Visible = True
        Me.Chart.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.Chart.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.Chart.Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.Chart.Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.Chart.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.Chart.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.Chart.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.Chart.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.Y2.LineThickness = 1
        Me.Chart.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.Chart.Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.Y2.MajorGridLines.Visible = True
        Me.Chart.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.Chart.Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.Y2.MinorGridLines.Visible = False
        Me.Chart.Axis.Y2.TickmarkInterval = 50.0R
        Me.Chart.Axis.Y2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.Chart.Axis.Y2.Visible = False
        Me.Chart.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        Me.Chart.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.Chart.Axis.Z.Labels.ItemFormatString = ""
        Me.Chart.Axis.Z.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.Chart.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.Chart.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.Chart.Axis.Z.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.Chart.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.Z.LineThickness = 1
        Me.Chart.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.Chart.Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.Z.MajorGridLines.Visible = True
        Me.Chart.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.Chart.Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.Z.MinorGridLines.Visible = False
        Me.Chart.Axis.Z.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.Chart.Axis.Z.Visible = False
        Me.Chart.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        Me.Chart.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.Chart.Axis.Z2.Labels.ItemFormatString = ""
        Me.Chart.Axis.Z2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.Chart.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Chart.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.Chart.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.Chart.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.Chart.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.Chart.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.Chart.Axis.Z2.LineThickness = 1
        Me.Chart.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.Chart.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.Z2.MajorGridLines.Visible = True
        Me.Chart.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.Chart.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.Chart.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.Chart.Axis.Z2.MinorGridLines.Visible = False
        Me.Chart.Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.Chart.Axis.Z2.Visible = False
        Me.Chart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Chart.ColorModel.AlphaLevel = CType(150, Byte)
        Me.Chart.ColorModel.ColorBegin = System.Drawing.Color.Pink
        Me.Chart.ColorModel.ColorEnd = System.Drawing.Color.DarkRed
        Me.Chart.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomLinear
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart.Effects.Effects.Add(GradientEffect1)
        Me.Chart.Location = New System.Drawing.Point(0, 0)
        Me.Chart.Name = "Chart"
        Me.Chart.Size = New System.Drawing.Size(496, 281)
        Me.Chart.TabIndex = 0
        Me.Chart.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        Me.Chart.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        Me.Chart.Tooltips.TooltipControl = Nothing
        '
        'AnalysisChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Chart)
        Me.Name = "AnalysisChart"
        Me.Size = New System.Drawing.Size(496, 281)
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Chart As Infragistics.Win.UltraWinChart.UltraChart
End Class

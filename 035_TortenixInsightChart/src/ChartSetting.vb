' Holds the display settings for an Infragistics UltraChart and saves them to and loads them from
' XML attributes. Assigning ChartType resets the axis, legend and data settings to a preset for
' column and line charts. Serialise writes each setting as an attribute on the element the writer
' currently has open. ReadAttributes is called with the reader on one attribute at a time and
' applies only the chart type, so the other settings on load come from that type's preset.
Imports Infragistics.UltraChart.Shared.Styles
Imports System.Xml
Public Class ChartSetting	'  Class Used to store various chart settings

    ''' <summary>
    ''' Backing field for ChartType; assigning it directly skips the presets that the property
    ''' setter applies.
    ''' </summary>
    Public m_ChartType As ChartType

    'Axis Section
    Public Property Axis_X_Extent As Integer
    Public Property Axis_Y_Extent As Integer
    Public Property Axis_Y_Labels_Visible As Boolean
    Public Property Axis_X_Labels_Visible As Boolean
    Public Property Axis_X_Labels_SeriesLabels_Visible As Boolean
    Public Property Axis_X_Labels_SeriesLabels_Orientation As Infragistics.UltraChart.Shared.Styles.TextOrientation

    'Legend Section
    Public Property Legend_Visible As Boolean

    Public Property UseRowLabelsColumn As Boolean
    Public Property Data_RowLabelsColumn As Short
    Public Property Data_ZeroAligned As Boolean
    Public Property Data_SwapRowsAndColumns As Boolean

    Public Property ChartType As ChartType
        Get
            Return m_ChartType
        End Get
        Set(value As ChartType)
            m_ChartType = value
            ' Only ColumnChart and LineChart have presets; any other type is stored but leaves
            ' every other setting as it was.
            Select Case m_ChartType
                Case Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart
                    Axis_X_Extent = 0
                    Axis_Y_Extent = 0
                    Axis_Y_Labels_Visible = True
                    ' Column charts hide the X axis labels and rely on the series labels, which
                    ' stay visible.
                    Axis_X_Labels_Visible = False
                    Axis_X_Labels_SeriesLabels_Visible = True
                    Axis_X_Labels_SeriesLabels_Orientation = TextOrientation.Horizontal
                    Legend_Visible = True

                    UseRowLabelsColumn = True
                    Data_RowLabelsColumn = 0
                    Data_ZeroAligned = True
                    Data_SwapRowsAndColumns = False

                Case Infragistics.UltraChart.Shared.Styles.ChartType.LineChart
                    Axis_X_Extent = 0
                    Axis_Y_Extent = 0
                    Axis_Y_Labels_Visible = True
                    Axis_X_Labels_Visible = True
                    Axis_X_Labels_SeriesLabels_Visible = True
                    Axis_X_Labels_SeriesLabels_Orientation = TextOrientation.Horizontal
                    Legend_Visible = True

                    UseRowLabelsColumn = True
                    Data_RowLabelsColumn = 0
                    Data_ZeroAligned = True
                    ' Unlike columns, line charts swap rows and columns by default.
                    Data_SwapRowsAndColumns = True

            End Select
        End Set
    End Property

    Public Sub New()
        Axis_X_Extent = 0
        Axis_Y_Extent = 0
        Axis_Y_Labels_Visible = True
        Axis_X_Labels_Visible = True
        Axis_X_Labels_SeriesLabels_Visible = True
        Axis_X_Labels_SeriesLabels_Orientation = TextOrientation.Horizontal
        Legend_Visible = True

        UseRowLabelsColumn = True
        Data_RowLabelsColumn = 0
        Data_ZeroAligned = True
        Data_SwapRowsAndColumns = False

        ' Goes through the setter, so the line presets overwrite the values above;
        ' Data_SwapRowsAndColumns ends up True, not False.
        ChartType = ChartType.LineChart
    End Sub

    Public Sub Serialise(writer As XmlWriter)
        ' Enum ToString gives names such as "LineChart", which GetChartTypeFromName matches
        ' case-insensitively when loading.
        writer.WriteAttributeString("ChartType", ChartType.ToString)
        writer.WriteAttributeString("Axis_X_Extent", Axis_X_Extent.ToString)
        writer.WriteAttributeString("Axis_Y_Extent", Axis_Y_Extent.ToString)
        writer.WriteAttributeString("Axis_Y_Labels_Visible", Axis_Y_Labels_Visible.ToString)
        writer.WriteAttributeString("Axis_X_Labels_Visible", Axis_X_Labels_Visible.ToString)
        writer.WriteAttributeString("Axis_X_Labels_SeriesLabels_Visible", Axis_X_Labels_SeriesLabels_Visible.ToString)
        writer.WriteAttributeString("Legend_Visible", Legend_Visible.ToString)
        writer.WriteAttributeString("UseRowLabelsColumn", UseRowLabelsColumn.ToString)
        writer.WriteAttributeString("Data_RowLabelsColumn", Data_RowLabelsColumn.ToString)
        writer.WriteAttributeString("Data_ZeroAligned", Data_ZeroAligned.ToString)
        writer.WriteAttributeString("Data_SwapRowsAndColumns", Data_SwapRowsAndColumns.ToString)
    End Sub

    Public Sub ReadAttributes(Reader As XmlReader)
        ' Matches attribute names case-insensitively; any attribute other than the chart type is
        ' ignored.
        Select Case Reader.Name.ToLower
            Case "charttype"
                ' Setting the property applies the preset for the loaded type.
                ChartType = GetChartTypeFromName(Reader.Value)
        End Select
    End Sub

    Private Function GetChartTypeFromName(ChartName As String) As ChartType
        ' Returns the ChartType enum's default value for unrecognised names, because no branch
        ' assigns the result.
        Select Case ChartName.ToLower
            Case "columnchart"
                GetChartTypeFromName = Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart
            Case "linechart"
                GetChartTypeFromName = Infragistics.UltraChart.Shared.Styles.ChartType.LineChart
        End Select
    End Function

End Class	'  Class Used to store various chart settings

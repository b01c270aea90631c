Imports System.Drawing.Design
Imports System.ComponentModel
Imports Tortenix.Insight.Chart

''' <summary>
''' Edits ChartSetting through a modal dialog. GetEditControl keeps the current ChartSetting and
''' initialises frmChartSettingEditor with the data source, the report and that value before
''' returning the form.
''' </summary>
Public Class PropertyGridChartSettingEditor
    Inherits PropertyEditorBase


    WithEvents frmChartSettingEditor As New frmChartSettingEditor
    Dim NewChartSetting As ChartSetting
    Dim CurChartSetting As ChartSetting

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Protected Overrides Function GetEditControl(ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control
        CurChartSetting = CurrentValue
        frmChartSettingEditor.Initialise(Datasource(), ReportBase(), CurrentValue)
        Return frmChartSettingEditor
    End Function

    Protected Overrides Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object
        ' Returns the ChartSetting instance given to the form in GetEditControl, so the result is
        ' that same object rather than a new one.
        Return CurChartSetting
    End Function

End Class

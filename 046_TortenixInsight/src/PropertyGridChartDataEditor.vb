' Edits ChartData through a modal dialog instead of a drop-down. GetEditControl keeps the current
' ChartData and initialises frmChartDataEditor with the data source, the report and that value.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports Tortenix.Insight.Chart

Public Class PropertyGridChartDataEditor
    Inherits PropertyEditorBase

    WithEvents frmChartDataEditor As New frmChartDataEditor
    Dim NewChartData As ChartData
    Dim CurChartData As ChartData

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Protected Overrides Function GetEditControl(ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control
        CurChartData = CurrentValue
        frmChartDataEditor.Initialise(Datasource(), ReportBase(), CurrentValue)
        Return frmChartDataEditor
    End Function

    Protected Overrides Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object
        ' Returns the same ChartData instance that was handed to the form, not a new object.
        Return CurChartData
    End Function


End Class

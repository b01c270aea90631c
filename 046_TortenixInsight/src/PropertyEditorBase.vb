Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Base of the report designer's property grid editors. The grid's editor service shows the
''' control that GetEditControl builds, as a dropdown, or as a dialog when it is a Form, and the
''' value that GetEditedValue reads back from it becomes the property's new value.
''' </summary>
Public MustInherit Class PropertyEditorBase
    Inherits UITypeEditor

    Private m_EditorService As IWindowsFormsEditorService
    Private m_Context As ITypeDescriptorContext

    Protected MustOverride Function GetEditControl(ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control

    Protected MustOverride Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.DropDown
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        m_Context = context
        m_EditorService = Nothing
        If provider IsNot Nothing Then m_EditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
        If m_EditorService Is Nothing Then Return value

        Dim PropertyName As String = ""
        If context IsNot Nothing AndAlso context.PropertyDescriptor IsNot Nothing Then PropertyName = context.PropertyDescriptor.Name

        Dim EditControl As System.Windows.Forms.Control = GetEditControl(PropertyName, value)
        If EditControl Is Nothing Then Return value
        If TypeOf EditControl Is Form Then
            m_EditorService.ShowDialog(CType(EditControl, Form))
        Else
            m_EditorService.DropDownControl(EditControl)
        End If
        Return GetEditedValue(EditControl, PropertyName, value)
    End Function

    ''' <summary>
    ''' Closes the dropdown that shows the edit control.
    ''' </summary>
    Protected Sub CloseDropDownWindow()
        If m_EditorService IsNot Nothing Then m_EditorService.CloseDropDown()
    End Sub

    ''' <summary>
    ''' The datasource of the report designer that hosts the property grid being edited, or
    ''' Nothing outside a designer.
    ''' </summary>
    Protected Function Datasource() As Object
        Dim ctl As System.Windows.Forms.Control = TryCast(m_EditorService, System.Windows.Forms.Control)
        Do While ctl IsNot Nothing
            If TypeOf ctl Is IReportDesigner Then Return CType(ctl, IReportDesigner).Datasource
            ctl = ctl.Parent
        Loop
        Return Nothing
    End Function

    ''' <summary>
    ''' The report of the element whose property is being edited (the first one when several are
    ''' selected).
    ''' </summary>
    Protected Function ReportBase() As InsightReportBase
        If m_Context Is Nothing Then Return Nothing
        Dim Instance As Object = m_Context.Instance
        If TypeOf Instance Is Object() AndAlso CType(Instance, Object()).Length > 0 Then Instance = CType(Instance, Object())(0)
        Dim Element As ReportElement = TryCast(Instance, ReportElement)
        If Element Is Nothing Then Return Nothing
        Return Element.Report
    End Function

End Class

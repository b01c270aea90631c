Namespace ReportDesignControls
'''<summary>
'''ucSaveDefinitionAs
'''</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>  _
Partial Public Class ucSaveDefinitionAs
    Inherits Global.System.Windows.Controls.UserControl
    Implements Global.System.Windows.Markup.IComponentConnector
    
    Friend WithEvents txtDefinitionName As Global.System.Windows.Controls.TextBox
    
    Friend WithEvents rdoSaveToClipboard As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents rdoSaveToDefault As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents rdoSaveToSpecifiedLocation As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents txtSaveLocation As Global.System.Windows.Controls.TextBox
    
    Friend WithEvents rdoSaveToCustomDefinition As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents SPCustomDefinitionOptions As Global.System.Windows.Controls.StackPanel
    
    Friend WithEvents rdoSaveAsExisting As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents cbxExisting As Global.System.Windows.Controls.ComboBox
    
    Friend WithEvents rdoSaveAsNewVariation As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents txtNewVariationName As Global.System.Windows.Controls.TextBox
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements Global.System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As Global.System.Uri = New Global.System.Uri("/Tortenix.Insight.WPF;component/documenttypes/reports/reportsdesigner/ucsavedefinition"& _ 
                "as.xaml", Global.System.UriKind.Relative)
        Global.System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements Global.System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.txtDefinitionName = CType(target,Global.System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 2) Then
            Me.rdoSaveToClipboard = CType(target,Global.System.Windows.Controls.RadioButton)
            Return
        End If
        If (connectionId = 3) Then
            Me.rdoSaveToDefault = CType(target,Global.System.Windows.Controls.RadioButton)
            Return
        End If
        If (connectionId = 4) Then
            Me.rdoSaveToSpecifiedLocation = CType(target,Global.System.Windows.Controls.RadioButton)
            Return
        End If
        If (connectionId = 5) Then
            Me.txtSaveLocation = CType(target,Global.System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 6) Then
            Me.rdoSaveToCustomDefinition = CType(target,Global.System.Windows.Controls.RadioButton)
            Return
        End If
        If (connectionId = 7) Then
            Me.SPCustomDefinitionOptions = CType(target,Global.System.Windows.Controls.StackPanel)
            Return
        End If
        If (connectionId = 8) Then
            Me.rdoSaveAsExisting = CType(target,Global.System.Windows.Controls.RadioButton)
            Return
        End If
        If (connectionId = 9) Then
            Me.cbxExisting = CType(target,Global.System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 10) Then
            Me.rdoSaveAsNewVariation = CType(target,Global.System.Windows.Controls.RadioButton)
            Return
        End If
        If (connectionId = 11) Then
            Me.txtNewVariationName = CType(target,Global.System.Windows.Controls.TextBox)
            Return
        End If
        Me._contentLoaded = true
    End Sub
End Class
End Namespace

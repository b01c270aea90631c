Option Strict On
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>  _
Partial Public Class ServiceTypeView
    Inherits Tortenix.Core.WPF.UserControlBaseView
    Implements System.Windows.Markup.IComponentConnector
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Tab0_Col0 As System.Windows.Controls.Grid
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Department_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Manager_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents AssistantManager_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Tab0_Col1 As System.Windows.Controls.Grid
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Tab1_Col0 As System.Windows.Controls.Grid
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents EmailTemplateApplicationSuccess_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents EmailTemplateWelcomeMessage_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents EmailTemplateWithdrawalProcessed_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents EmailTemplateApplicationAccepted_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents EmailTemplateApplicationForApprovalSucesss_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents EmailTemplateApplicationRejected_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents EmailTemplateWaitingList_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents EmailTemplateWaitingListInvitation_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents EmailTemplateStudyOffer_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents EmailTemplateStudyAccepted_CheckBox As System.Windows.Controls.CheckBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Tab2_Col0 As System.Windows.Controls.Grid
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/Tortenix.WPF;component/viewsauto/servicetypeview.xaml", System.UriKind.Relative)
        
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1800:DoNotCastUnnecessarily")>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.Tab0_Col0 = CType(target,System.Windows.Controls.Grid)
            Return
        End If
        If (connectionId = 2) Then
            Me.Department_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 3) Then
            Me.Manager_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 4) Then
            Me.AssistantManager_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 5) Then
            Me.Tab0_Col1 = CType(target,System.Windows.Controls.Grid)
            Return
        End If
        If (connectionId = 6) Then
            Me.Tab1_Col0 = CType(target,System.Windows.Controls.Grid)
            Return
        End If
        If (connectionId = 7) Then
            Me.EmailTemplateApplicationSuccess_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 8) Then
            Me.EmailTemplateWelcomeMessage_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 9) Then
            Me.EmailTemplateWithdrawalProcessed_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 10) Then
            Me.EmailTemplateApplicationAccepted_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 11) Then
            Me.EmailTemplateApplicationForApprovalSucesss_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 12) Then
            Me.EmailTemplateApplicationRejected_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 13) Then
            Me.EmailTemplateWaitingList_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 14) Then
            Me.EmailTemplateWaitingListInvitation_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 15) Then
            Me.EmailTemplateStudyOffer_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 16) Then
            Me.EmailTemplateStudyAccepted_CheckBox = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 17) Then
            Me.Tab2_Col0 = CType(target,System.Windows.Controls.Grid)
            Return
        End If
        Me._contentLoaded = true
    End Sub
End Class

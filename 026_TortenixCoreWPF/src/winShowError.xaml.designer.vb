Partial Public Class winShowError
    Inherits WindowBase
    Implements System.Windows.Markup.IComponentConnector

    Friend WithEvents errorWindow As System.Windows.Controls.Grid

    Friend WithEvents txtTitle As System.Windows.Controls.TextBlock

    Friend WithEvents txtMessage As System.Windows.Controls.TextBlock

    Friend WithEvents btnCopy As System.Windows.Controls.Button

    Friend WithEvents btnMore As System.Windows.Controls.Button

    Friend WithEvents btnOK As System.Windows.Controls.Button

    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "8.0.1.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/Tortenix.Core.WPF;V5.26.527.0;component/dialogs/winshowerror.xaml", System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "8.0.1.0")>  _
    Friend Function _CreateDelegate(ByVal delegateType As System.Type, ByVal handler As String) As System.Delegate
        Return System.Delegate.CreateDelegate(delegateType, Me, handler)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "8.0.1.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.errorWindow = CType(target,System.Windows.Controls.Grid)
            Return
        End If
        If (connectionId = 2) Then
            Me.txtTitle = CType(target,System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 3) Then
            Me.txtMessage = CType(target,System.Windows.Controls.TextBlock)
            Return
        End If
        If (connectionId = 4) Then
            Me.btnCopy = CType(target,System.Windows.Controls.Button)
            AddHandler Me.btnCopy.Click, New System.Windows.RoutedEventHandler(AddressOf Me.btnCopy_Click)
            Return
        End If
        If (connectionId = 5) Then
            Me.btnMore = CType(target,System.Windows.Controls.Button)
            AddHandler Me.btnMore.Click, New System.Windows.RoutedEventHandler(AddressOf Me.btnMore_Click)
            Return
        End If
        If (connectionId = 6) Then
            Me.btnOK = CType(target,System.Windows.Controls.Button)
            AddHandler Me.btnOK.Click, New System.Windows.RoutedEventHandler(AddressOf Me.btnOK_Click)
            Return
        End If
        Me._contentLoaded = true
    End Sub
End Class

' A user control whose XAML part is loaded by InitializeComponent. IconPath and IconBrush are
' dependency properties, so bindings and styles see their changes, while ShowIcon and Title are
' plain properties that raise no change notification.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class PivotHeaderContent
    Inherits UserControlBaseView

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property ShowIcon As Boolean


    Public Property Title As String

    ''' <summary>
    ''' The default value is path markup text, used whenever IconPath is not set locally, by a style
    ''' or by a binding.
    ''' </summary>
    Public Shared ReadOnly IconPathProperty As DependencyProperty =
        DependencyProperty.Register("IconPath", GetType(String), GetType(PivotHeaderContent),
            New FrameworkPropertyMetadata("M16,1.881958C8.2160034,1.881958 1.882019,8.2149658 1.882019,16 1.882019,23.784973 8.2160034,30.116943 16,30.116943 23.783997,30.116943 30.118042,23.784973 30.118042,16 30.118042,8.2149658 23.783997,1.881958 16,1.881958z M16,0C24.822998,0 32,7.1769409 32,16 32,24.82196 24.822998,32 16,32 7.177002,32 0,24.82196 0,16 0,7.1769409 7.177002,0 16,0z"))

    ''' <summary>
    ''' The accessors only call GetValue and SetValue, because bindings and XAML set the value
    ''' through the dependency property system and skip these wrappers.
    ''' </summary>
    Public Property IconPath() As String
        Get
            Return CStr(GetValue(IconPathProperty))
        End Get
        Set(ByVal Value As String)
            SetValue(IconPathProperty, Value)
        End Set
    End Property

    Public Shared ReadOnly IconBrushProperty As DependencyProperty =
        DependencyProperty.Register("IconBrush", GetType(System.Windows.Media.Brush), GetType(PivotHeaderContent),
            New FrameworkPropertyMetadata(Nothing, Nothing))

    Public Property IconBrush() As System.Windows.Media.Brush
        Get
            Return CType(GetValue(IconBrushProperty), System.Windows.Media.Brush)
        End Get
        Set(ByVal Value As System.Windows.Media.Brush)
            SetValue(IconBrushProperty, Value)
        End Set
    End Property

End Class

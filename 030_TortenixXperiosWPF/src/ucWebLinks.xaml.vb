' A user control that exposes ItemsCollection, a dependency property holding a
' WebLinkViewModelCollection that its XAML can bind to. It has no change or coerce callback, so
' the control only stores the value.
Imports System.Windows
Imports System.Windows.Controls
Imports Infragistics.Windows.DataPresenter

Partial Public Class ucWebLinks
    Inherits UserControlBaseView
    ''' <summary>
    ''' Both callbacks are Nothing and the default value is Nothing.
    ''' </summary>
    Public Shared ReadOnly ItemsCollectionProperty As System.Windows.DependencyProperty =
                                    System.Windows.DependencyProperty.Register("ItemsCollection",
                                    GetType(Tortenix.Xperios.ViewModels.WebLinkViewModelCollection), GetType(ucWebLinks),
                                    New FrameworkPropertyMetadata(CType(Nothing, PropertyChangedCallback), CType(Nothing, CoerceValueCallback)))
    ''' <summary>
    ''' WPF bindings set the dependency property directly, so logic added to this wrapper would be
    ''' bypassed.
    ''' </summary>
    Public Property ItemsCollection() As Tortenix.Xperios.ViewModels.WebLinkViewModelCollection
        Get
            Return CType(MyBase.GetValue(ItemsCollectionProperty), Tortenix.Xperios.ViewModels.WebLinkViewModelCollection)
        End Get
        Set(ByVal value As Tortenix.Xperios.ViewModels.WebLinkViewModelCollection)
            MyBase.SetValue(ItemsCollectionProperty, value)
        End Set
    End Property

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub


End Class

' Hosts a barcode view whose inner layout binds to the control itself rather than to the data
' context inherited from its parent. Two dependency properties, Data and QRVisibility, can be set
' or bound by a parent. Each has a static change callback that passes the old and new values to an
' instance method. That method raises PropertyChanged with the property's name, so bindings inside
' the inner grid refresh.
Imports System.ComponentModel
Imports System.Windows

Partial Public Class ucBarcode
    Inherits UserControlBaseView
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Pointing LayoutRootGrid at the control lets the XAML inside bind to Data and QRVisibility,
    ''' while the control's own DataContext stays whatever the parent supplies.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LayoutRootGrid.DataContext = Me
    End Sub
    Public Shadows Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Shared ReadOnly DataProperty As DependencyProperty = _
      DependencyProperty.Register("Data", _
      GetType(Object), GetType(ucBarcode), _
        New FrameworkPropertyMetadata(Nothing, _
          New PropertyChangedCallback(AddressOf OnDataChanged)))

    Public Property Data() As Object
        Get
            Return CType(GetValue(DataProperty), Object)
        End Get
        Set(ByVal value As Object)
            SetValue(DataProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' WPF calls this only for ucBarcode instances, so the implicit narrowing of d succeeds. The
    ''' new value is already stored by then, so reading control.Data gives the same value as
    ''' e.NewValue.
    ''' </summary>
    Private Shared Sub OnDataChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim control As ucBarcode = d
        Dim OldValue As Object = e.OldValue
        Dim NewValue As Object = control.Data
        control.DataChanged(OldValue, NewValue)
    End Sub

    Private Sub DataChanged(ByVal oldValue As Object, ByVal newValue As Object)
        ' Add code to "do" something when the DependencyProperty changes
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Data"))
    End Sub

    ''' <summary>
    ''' Defaults to Collapsed, so anything bound to this stays hidden until a caller sets another
    ''' Visibility.
    ''' </summary>
    Public Shared ReadOnly QRVisibilityProperty As DependencyProperty = _
      DependencyProperty.Register("QRVisibility", _
      GetType(Visibility), GetType(ucBarcode), _
        New FrameworkPropertyMetadata(Visibility.Collapsed, _
          New PropertyChangedCallback(AddressOf OnQRVisibilityChanged)))

    Public Property QRVisibility() As Visibility
        Get
            Return CByte(GetValue(QRVisibilityProperty))
        End Get
        Set(ByVal value As Visibility)
            SetValue(QRVisibilityProperty, value)
        End Set
    End Property

    Private Shared Sub OnQRVisibilityChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim control As ucBarcode = d
        Dim OldValue As Visibility = e.OldValue
        Dim NewValue As Visibility = control.QRVisibility
        control.QRVisibilityChanged(OldValue, NewValue)
    End Sub

    Private Sub QRVisibilityChanged(ByVal oldValue As Visibility, ByVal newValue As Visibility)
        ' Add code to "do" something when the DependencyProperty changes
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("QRVisibility"))
    End Sub
End Class

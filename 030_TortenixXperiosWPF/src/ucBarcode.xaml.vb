Imports System.ComponentModel
Imports System.Windows


''' <summary>
''' Each dependency property change is repeated through PropertyChanged. The constructor points
''' LayoutRootGrid's DataContext at this control, so inner bindings resolve here while the control's
''' own DataContext still comes from its host.
''' </summary>
Public Class ucBarcode : Implements INotifyPropertyChanged

#Region "Public Events"

    ''' <summary>
    ''' Raised with the exact property name, "Data" or "QRVisibility", after the value has already
    ''' changed.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ucBarcode"/> class.
    ''' Initializes visual components.
    ''' Sets the LayoutRootGrid's DataContext to the current instance.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Set the DataContext for the root layout grid.

        Me.LayoutRootGrid.DataContext = Me

    End Sub
#End Region

#Region "Dependancy Properties"

    ''' <summary>
    ''' Identifies the Data dependency property.
    ''' This field represents the dependency property for the Data property.
    ''' </summary>
    Public Shared ReadOnly DataProperty As DependencyProperty =
                       DependencyProperty.Register("Data",
                       GetType(Object), GetType(ucBarcode),
                       New FrameworkPropertyMetadata(Nothing,
                       AddressOf OnDataChanged))

    ''' <summary>
    ''' Gets or sets the data shown by the control.
    ''' </summary>
    ''' <value>Object - the data to show</value>
    Public Property Data As Object
        Get
            Return Me.GetValue(DataProperty)
        End Get
        Set(ByVal value As Object)
            ' WPF calls OnDataChanged only when the effective value differs, so setting the same
            ' object again raises no event.
            Me.SetValue(DataProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Method to handle changes in the Data property value.
    ''' </summary>
    ''' <param name="d">The dependency object on which the property value changed.</param>
    ''' <param name="e">Information about the property value change.</param>
    Private Shared Sub OnDataChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Register names ucBarcode as owner, so d is the ucBarcode whose value changed; CType
        ' throws for any other type.
        Dim source As ucBarcode = CType(d, ucBarcode)
        Dim oldvalue As Object = CType(e.OldValue, Object)
        ' Inside the callback Data already holds the new value, so this equals e.NewValue.
        Dim newvalue As Object = CType(source.Data, Object)
        source.DataChanged(oldvalue, newvalue)
    End Sub

    ''' <summary>
    ''' Method called when the Data property value changes.
    ''' </summary>
    ''' <param name="oldValue">The old property value.</param>
    ''' <param name="newValue">The new property value.</param>
    Private Sub DataChanged(ByVal oldValue As Object, ByVal newValue As Object)
        ' Raise a PropertyChanged event to notify UI of the change.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Data"))
    End Sub

    ''' <summary>
    ''' Identifies the QRVisibility dependency property.
    ''' This field represents the dependency property for the QRVisibility property.
    ''' </summary>
    Public Shared ReadOnly QRVisibilityProperty As DependencyProperty =
                       DependencyProperty.Register("QRVisibility",
                       GetType(Visibility), GetType(ucBarcode),
                       New FrameworkPropertyMetadata(Visibility.Collapsed,
                       AddressOf OnQRVisibilityChanged))

    ''' <summary>
    ''' Gets or sets the visibility of the QR code.
    ''' </summary>
    ''' <value>Visibility - Collapsed by default</value>
    Public Property QRVisibility As Visibility
        Get
            ' The boxed value is converted implicitly; under Option Strict On this would need an
            ' explicit CType.
            Return Me.GetValue(QRVisibilityProperty)
        End Get
        Set(ByVal value As Visibility)
            ' The default is Collapsed, so the QR code stays hidden until a caller sets Visible.
            Me.SetValue(QRVisibilityProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Method to handle changes in the QRVisibility property value.
    ''' </summary>
    ''' <param name="d">The dependency object on which the property value changed.</param>
    ''' <param name="e">Information about the property value change.</param>
    Private Shared Sub OnQRVisibilityChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim source As ucBarcode = CType(d, ucBarcode)
        Dim oldvalue As Visibility = CType(e.OldValue, Visibility)
        Dim newvalue As Visibility = CType(source.QRVisibility, Visibility)
        source.QRVisibilityChanged(oldvalue, newvalue)
    End Sub

    ''' <summary>
    ''' Method called when the QRVisibility property value changes.
    ''' </summary>
    ''' <param name="oldValue">The old property value.</param>
    ''' <param name="newValue">The new property value.</param>
    Private Sub QRVisibilityChanged(ByVal oldValue As Visibility, ByVal newValue As Visibility)
        ' Raise a PropertyChanged event to notify UI of the change.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("QRVisibility"))
    End Sub

#End Region


End Class

' Lets a user view and clear a colour that is held as a hex string in the ColourHEX dependency
' property, alongside the EditMode and ShowClear flags. Each property's shared change callback
' forwards to an instance method. That method raises PropertyChanged for the values derived from
' the property, so bindings to ClearVisible, SelectedColour and SelectedColourBrush refresh.
' ColourHEX drives the parsed colour in m_SelectedColor. Setting SelectedColour writes its text
' back to ColourHEX, which then parses again through the same callback.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media
Imports Tortenix.Xperios.ViewModels

Public Class ucColourPicker : Implements INotifyPropertyChanged
#Region "Public"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "Static Dependency Properties"

    Private Shared _EditModeProperty As DependencyProperty = DependencyProperty.Register("EditMode",
                                                            GetType(Boolean),
                                                            GetType(ucColourPicker),
            New FrameworkPropertyMetadata(False, AddressOf EditModeChanged))

    ''' <summary>
    ''' The empty default means a fresh control has no colour and hides the clear button; the
    ''' callback does not run for the default, so m_SelectedColor starts as the Color structure's
    ''' default.
    ''' </summary>
    Private Shared _ColourHEXProperty As DependencyProperty = DependencyProperty.Register("ColourHEX",
                                                            GetType(String),
                                                            GetType(ucColourPicker),
            New FrameworkPropertyMetadata("", AddressOf ColourHEXChanged))

    Private Shared _ShowClearProperty As DependencyProperty = DependencyProperty.Register("ShowClear",
                                                            GetType(Boolean),
                                                            GetType(ucColourPicker),
            New FrameworkPropertyMetadata(False, AddressOf ShowClearChanged))


#End Region


#Region "Properties"

    Public Shared ReadOnly Property EditModeProperty() As DependencyProperty
        Get
            Return _EditModeProperty
        End Get
    End Property

    Public Shared ReadOnly Property ColourHEXProperty() As DependencyProperty
        Get
            Return _ColourHEXProperty
        End Get
    End Property

    Public Shared ReadOnly Property ShowClearProperty() As DependencyProperty
        Get
            Return _ShowClearProperty
        End Get
    End Property
#End Region

#Region "Public Properties"

    Public Property EditMode As Boolean
        Get
            Return CBool(Me.GetValue(EditModeProperty))
        End Get
        Set(value As Boolean)
            Me.SetValue(EditModeProperty, value)
        End Set
    End Property

    Public Property ColourHEX As String
        Get
            Return CStr(Me.GetValue(ColourHEXProperty))
        End Get
        Set(ByVal value As String)
            Me.SetValue(ColourHEXProperty, value)
        End Set
    End Property

    Public Property ShowClear As Boolean
        Get
            Return CBool(Me.GetValue(ShowClearProperty))
        End Get
        Set(value As Boolean)
            Me.SetValue(ShowClearProperty, value)
        End Set
    End Property

#End Region

#Region "Change Notifications"

    Private Shared Sub EditModeChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Shared callbacks receive only the changed object, so each one casts it back to the
        ' control and defers to an instance method.
        DirectCast(d, ucColourPicker).OnEditModeChanged()
    End Sub

    Private Shared Sub ColourHEXChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        DirectCast(d, ucColourPicker).OnColourHEXChanged()
    End Sub

    Private Shared Sub ShowClearChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        DirectCast(d, ucColourPicker).OnShowClearChanged()
    End Sub

    ''' <summary>
    ''' Method to handle changes in the EditMode property value.
    ''' </summary>
    Private Sub OnEditModeChanged()
        ' EditMode feeds only ClearVisible, so that is the one name announced.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ClearVisible"))
    End Sub

    ''' <summary>
    ''' Method to handle changes in the ColourHEX property value.
    ''' </summary>
    Private Sub OnColourHEXChanged()

        ' In the designer no parsing happens and no notifications are raised.
        If DesignerProperties.GetIsInDesignMode(Me) = True Then Exit Sub

        ' Nothing or empty resets m_SelectedColor to the Color default, which SelectedColourBrush
        ' turns into no brush.
        If ColourHEX Is Nothing OrElse ColourHEX = "" Then
            Me.m_SelectedColor = Nothing
        Else
            ' ConvertFromString accepts colour names or hex forms; for example "#FF0000" yields
            ' opaque red, and text it cannot read throws before any notification is raised.
            Me.m_SelectedColor = ColorConverter.ConvertFromString(ColourHEX)
        End If


        ' All three derived values depend on ColourHEX, so each is announced after m_SelectedColor
        ' is updated.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedColour"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ClearVisible"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedColourBrush"))

    End Sub

    ''' <summary>
    ''' Method to handle changes in the ShowClear property value.
    ''' </summary>
    Private Sub OnShowClearChanged()
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ClearVisible"))
    End Sub


    Public ReadOnly Property ClearVisible As Boolean
        Get
            ' All three conditions must hold; with VB string comparison a Nothing ColourHEX equals
            ' "", so it also hides the button.
            If ShowClear = True AndAlso ColourHEX <> "" AndAlso EditMode = True Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property Clear_ToolTip As String
        Get
            Return TortenixLanguage.GetLanguageString("Clear_ToolTip", "Clear Value")
        End Get
    End Property
#End Region

    Private m_SelectedColor As Windows.Media.Color
    Public Property SelectedColour As Windows.Media.Color
        Get
            Return m_SelectedColor
        End Get
        Set(ByVal value As Windows.Media.Color)
            m_SelectedColor = value
            ' Only a non-default colour is written back; for example red gives "#FFFF0000", which
            ' reaches OnColourHEXChanged and refreshes the brush, while an unchanged string raises
            ' no callback.
            If value <> Nothing Then
                ColourHEX = value.ToString
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedColour"))
        End Set
    End Property

    Public ReadOnly Property SelectedColourBrush As Windows.Media.SolidColorBrush
        Get
            If SelectedColour = Nothing Then Return Nothing
            Dim converter As System.Windows.Media.BrushConverter = New System.Windows.Media.BrushConverter()
            ' The brush is rebuilt from the colour's "#AARRGGBB" text on each read.
            Return CType(converter.ConvertFromString(SelectedColour.ToString()), System.Windows.Media.SolidColorBrush)
        End Get
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

#Region "Events"
    Private Sub ClearButton_Click(sender As Object, e As RoutedEventArgs)
        ' Clearing goes through ColourHEX so OnColourHEXChanged resets the colour, the brush and
        ' the clear button together.
        Me.ColourHEX = ""
    End Sub

#End Region

End Class

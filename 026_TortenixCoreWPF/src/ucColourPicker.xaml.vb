' Lets the user pick a colour that is stored as text in the ColourHEX dependency property, next to
' the EditMode and ShowClear flags registered in the shared constructor. Each property's change
' callback routes to an instance method that raises PropertyChanged for the derived properties it
' affects. A ColourHEX change parses the text into the cached m_SelectedColor, and setting
' SelectedColour writes the text back, so the two follow each other in both directions.
' ClearVisible combines all three properties, and the clear button empties ColourHEX, which resets
' the colour through the same path.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media
Imports Tortenix.Core.ViewModels

Partial Public Class ucColourPicker
    Inherits UserControlBaseView
    Implements INotifyPropertyChanged

    ' Static Constructor Method
    Shared Sub New()
        ' Register the control dependency properties
        EditModeProperty = DependencyProperty.Register("EditMode", GetType(Boolean), GetType(ucColourPicker), New FrameworkPropertyMetadata(False, AddressOf EditModeChanged))
        ColourHEXProperty = DependencyProperty.Register("ColourHEX", GetType(String), GetType(ucColourPicker), New FrameworkPropertyMetadata("", AddressOf ColourHEXChanged))
        ShowClearProperty = DependencyProperty.Register("ShowClear", GetType(Boolean), GetType(ucColourPicker), New FrameworkPropertyMetadata(False, AddressOf ShowClearChanged))
    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#Region " Class Events "
    Public Shadows Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region " Class Properties "
    ' DO NOT DECLARE AS READONLY 
    Public Shared Shadows Property EditModeProperty As DependencyProperty
    Public Shared Shadows Property ColourHEXProperty As DependencyProperty
    Public Shared Shadows Property ShowClearProperty As DependencyProperty

    Public Property EditMode As Boolean
        Get
            Return CBool(GetValue(EditModeProperty))
        End Get
        Set(value As Boolean)
            SetValue(EditModeProperty, value)
        End Set
    End Property
    Public Property ColourHEX As String
        Get
            Return CStr(GetValue(ColourHEXProperty))
        End Get
        Set(value As String)
            SetValue(ColourHEXProperty, value)
        End Set
    End Property
    Public Property ShowClear As Boolean
        Get
            Return CBool(GetValue(ShowClearProperty))
        End Get
        Set(value As Boolean)
            SetValue(ShowClearProperty, value)
        End Set
    End Property

    Private Shared Sub EditModeChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim control As ucColourPicker = d
        control.OnEditModeChanged()
    End Sub

    ''' <summary>
    ''' EditMode feeds only ClearVisible, so that is the one notification raised here.
    ''' </summary>
    Private Sub OnEditModeChanged()
        ' Add code to "do" something when the DependencyProperty changes
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ClearVisible"))
    End Sub
    Private Shared Sub ColourHEXChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim control As ucColourPicker = d
        control.OnColourHEXChanged()
    End Sub

    ''' <summary>
    ''' Returns early in the designer, leaving m_SelectedColor unset there.
    ''' </summary>
    Private Sub OnColourHEXChanged()
        ' Add code to "do" something when the DependencyProperty changes
        If DesignerProperties.GetIsInDesignMode(Me) Then Return
        ' Empty or missing text resets the field to the default Color, which SelectedColourBrush
        ' treats as no colour and answers with Nothing.
        If ColourHEX Is Nothing OrElse ColourHEX = "" Then
            m_SelectedColor = Nothing
        Else
            ' ColorConverter accepts text such as "#FFFF0000" or a named colour, and the result is
            ' unboxed into the Color field.
            m_SelectedColor = ColorConverter.ConvertFromString(ColourHEX)
        End If
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedColour"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ClearVisible"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedColourBrush"))
    End Sub
    Private Shared Sub ShowClearChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim control As ucColourPicker = d
        control.OnShowClearChanged()
    End Sub

    Private Sub OnShowClearChanged()
        ' Add code to "do" something when the DependencyProperty changes
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ClearVisible"))
    End Sub
    Private m_SelectedColor As Color
    Public ReadOnly Property ClearVisible As Boolean
        Get
            Dim vis As Boolean = False
            ' All three conditions must hold, and in VB comparing Nothing to "" is True, so a
            ' missing value also hides the button. For example, ShowClear and EditMode True with
            ' ColourHEX "#FF00FF00" gives True, while emptying the text gives False.
            If ShowClear = True AndAlso ColourHEX <> "" AndAlso EditMode = True Then vis = True
            Return vis
        End Get
    End Property
    Public ReadOnly Property Clear_ToolTip As String
        Get
            Return TortenixLanguage.GetLanguageString("Clear_ToolTip", "Clear Value")
        End Get
    End Property
    Public Property SelectedColour As Color
        Set(value As Color)
            m_SelectedColor = value
            ' A default Color updates only the field and leaves ColourHEX unchanged. Any other
            ' colour's ToString gives the #AARRGGBB form, such as "#FFFF0000" for opaque red.
            ' Assigning that text runs OnColourHEXChanged, which re-parses it and raises the brush
            ' and ClearVisible notifications.
            If value <> Nothing Then
                ColourHEX = value.ToString
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedColour"))
        End Set
        Get
            Return m_SelectedColor
        End Get
    End Property
    Public ReadOnly Property SelectedColourBrush As System.Windows.Media.SolidColorBrush
        Get
            If SelectedColour = Nothing Then
                Return Nothing
            Else
                ' BrushConverter turns the colour string into a SolidColorBrush, giving bindings a
                ' Brush rather than a Color.
                Dim bc As New System.Windows.Media.BrushConverter
                Return bc.ConvertFromString(SelectedColour.ToString)
            End If
        End Get
    End Property
#End Region

    Private Sub ClearButton_Click(sender As Object, e As RoutedEventArgs)
        ' Emptying the text runs through OnColourHEXChanged, which resets the colour and makes
        ' ClearVisible False.
        ColourHEX = ""
    End Sub
End Class

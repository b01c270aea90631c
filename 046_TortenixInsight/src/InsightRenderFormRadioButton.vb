''' <summary>
''' Holds everything a render object needs to draw a radio button group: its choices, the selected
''' position, the checked flag, size, the type of each of the four borders, the border brush and
''' thickness, text alignment, font and colours. Each property is a plain get/set on a private field
''' and does no validation or conversion. ValueIndex is not checked against ValueList, so any
''' integer can be stored, including one outside the list or one set when the list is Nothing.
''' Height and Width are Short, so they are limited to -32768..32767. The Text and font properties
''' hold raw WPF values, so nothing is applied until other code reads them.
''' </summary>
Public Class InsightRenderFormRadioButton
    Inherits InsightRenderObject

    Protected Friend Property ValueIndex() As Integer
        Get
            Return m_ValueIndex
        End Get
        Set(ByVal value As Integer)
            m_ValueIndex = value
        End Set
    End Property

    Protected Friend Property ValueList() As List(Of String)
        Get
            Return m_ValueList
        End Get
        Set(ByVal value As List(Of String))
            m_ValueList = value
        End Set
    End Property


    Protected Friend Property Height() As Short
        Get
            Return m_Height
        End Get
        Set(ByVal value As Short)
            m_Height = value
        End Set
    End Property

    Protected Friend Property Width() As Short
        Get
            Return m_Width
        End Get
        Set(ByVal value As Short)
            m_Width = value
        End Set
    End Property

    Protected Friend Property TopBorder() As ReportTypes.BorderTypeEnum
        Get
            Return m_TopBorder
        End Get
        Set(ByVal value As ReportTypes.BorderTypeEnum)
            m_TopBorder = value
        End Set
    End Property

    Protected Friend Property BottomBorder() As ReportTypes.BorderTypeEnum
        Get
            Return m_BottomBorder
        End Get
        Set(ByVal value As ReportTypes.BorderTypeEnum)
            m_BottomBorder = value
        End Set
    End Property

    Protected Friend Property LeftBorder() As ReportTypes.BorderTypeEnum
        Get
            Return m_LeftBorder
        End Get
        Set(ByVal value As ReportTypes.BorderTypeEnum)
            m_LeftBorder = value
        End Set
    End Property

    Protected Friend Property RightBorder() As ReportTypes.BorderTypeEnum
        Get
            Return m_RightBorder
        End Get
        Set(ByVal value As ReportTypes.BorderTypeEnum)
            m_RightBorder = value
        End Set
    End Property

    Protected Friend Property BorderStroke() As System.Windows.Media.SolidColorBrush
        Get
            Return m_BorderStroke
        End Get
        Set(ByVal value As System.Windows.Media.SolidColorBrush)
            m_BorderStroke = value
        End Set
    End Property

    Protected Friend Property BorderStrokeThickness() As Double
        Get
            Return m_BorderStrokeThickness
        End Get
        Set(ByVal value As Double)
            m_BorderStrokeThickness = value
        End Set
    End Property

    Protected Friend Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
        End Set
    End Property

    Protected Friend Property TextHAlignment() As System.Windows.TextAlignment
        Get
            Return m_TextHAlignment
        End Get
        Set(ByVal value As System.Windows.TextAlignment)
            m_TextHAlignment = value
        End Set
    End Property

    Protected Friend Property TextVAlignment() As System.Windows.VerticalAlignment
        Get
            Return m_TextVAlignment
        End Get
        Set(ByVal value As System.Windows.VerticalAlignment)
            m_TextVAlignment = value
        End Set
    End Property

    Protected Friend Property FontFamilyName() As String
        Get
            Return m_FontFamilyName
        End Get
        Set(ByVal value As String)
            m_FontFamilyName = value
        End Set
    End Property

    Protected Friend Property FontStyle() As System.Windows.FontStyle
        Get
            Return m_FontStyle
        End Get
        Set(ByVal value As System.Windows.FontStyle)
            m_FontStyle = value
        End Set
    End Property

    Protected Friend Property Fontweight() As System.Windows.FontWeight
        Get
            Return m_FontWeight
        End Get
        Set(ByVal value As System.Windows.FontWeight)
            m_FontWeight = value
        End Set
    End Property

    Protected Friend Property FontSize() As Single
        Get
            Return m_FontSize
        End Get
        Set(ByVal value As Single)
            m_FontSize = value
        End Set
    End Property

    Protected Friend Property TextDecoration() As ReportTypes.TextDecorationEnum
        Get
            Return m_TextDecoration
        End Get
        Set(ByVal value As ReportTypes.TextDecorationEnum)
            m_TextDecoration = value
        End Set
    End Property

    Protected Friend Property Background() As System.Windows.Media.SolidColorBrush
        Get
            Return m_Background
        End Get
        Set(ByVal value As System.Windows.Media.SolidColorBrush)
            m_Background = value
        End Set
    End Property

    Protected Friend Property Foreground() As System.Windows.Media.SolidColorBrush
        Get
            Return m_Foreground
        End Get
        Set(ByVal value As System.Windows.Media.SolidColorBrush)
            m_Foreground = value
        End Set
    End Property
    Protected Friend Property [Checked]() As Boolean
        Get
            Return m_Checked
        End Get
        Set(ByVal value As Boolean)
            m_Checked = value
        End Set
    End Property

    Private m_Text As String
    Private m_TextHAlignment As System.Windows.TextAlignment
    Private m_TextVAlignment As System.Windows.VerticalAlignment
    Private m_FontFamilyName As String
    Private m_FontStyle As System.Windows.FontStyle
    Private m_FontWeight As System.Windows.FontWeight
    Private m_FontSize As Single
    Private m_TextDecoration As ReportTypes.TextDecorationEnum
    Private m_Background As System.Windows.Media.SolidColorBrush
    Private m_Foreground As System.Windows.Media.SolidColorBrush

    Private m_Checked As Boolean

    Private m_TopBorder As ReportTypes.BorderTypeEnum
    Private m_BottomBorder As ReportTypes.BorderTypeEnum
    Private m_LeftBorder As ReportTypes.BorderTypeEnum
    Private m_RightBorder As ReportTypes.BorderTypeEnum
    Private m_BorderStroke As System.Windows.Media.SolidColorBrush
    Private m_BorderStrokeThickness As Double

    Private m_Height As Short
    Private m_Width As Short

    Private m_ValueList As List(Of String)
    Private m_ValueIndex As Integer
End Class

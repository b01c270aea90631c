' Carries the layout and styling of a page number field on a rendered page, with no drawing logic
' of its own. Position, opacity and angle come from InsightRenderObject, while this class adds
' size, four per-side border settings, text styling and two strings, Text and Format. Every
' property is a plain wrapper around its field with no validation, and nothing here fills Text
' from Format or from any page number.
Imports System.Windows
Imports System.Windows.Media


''' <summary>
''' Inherits Top, Left, Opacity and Angle, so a page number is placed like any other render object
''' and can be held in a page's Children list.
''' </summary>
Public Class InsightRenderPageNo
    Inherits InsightRenderObject
    Private m_Text As String

    ''' <summary>
    ''' Stored apart from Text; both strings stay Nothing until assigned.
    ''' </summary>
    Private m_Format As String
    ''' <summary>
    ''' Defaults to TextAlignment.Left, the zero value of that WPF enum, until a caller sets it.
    ''' </summary>
    Private m_TextHAlignment As TextAlignment
    ''' <summary>
    ''' Defaults to VerticalAlignment.Top, the zero value of that WPF enum.
    ''' </summary>
    Private m_TextVAlignment As VerticalAlignment
    ''' <summary>
    ''' Only the family name is kept as a string; no font object is built or checked here.
    ''' </summary>
    Private m_FontFamilyName As String
    Private m_FontStyle As FontStyle
    Private m_FontWeight As FontWeight
    ''' <summary>
    ''' Single rather than Double, so fractional sizes are kept at single precision.
    ''' </summary>
    Private m_FontSize As Single
    Private m_TextDecoration As ReportTypes.TextDecorationEnum
    ''' <summary>
    ''' Brushes stay Nothing until assigned; the setters keep the reference they are given, so one
    ''' brush object can be shared by several fields or objects.
    ''' </summary>
    Private m_Background As SolidColorBrush
    Private m_Foreground As SolidColorBrush

    ''' <summary>
    ''' Each side has its own border setting, and all four start at the enum's zero value until set.
    ''' </summary>
    Private m_TopBorder As ReportTypes.BorderTypeEnum
    Private m_BottomBorder As ReportTypes.BorderTypeEnum
    Private m_LeftBorder As ReportTypes.BorderTypeEnum
    Private m_RightBorder As ReportTypes.BorderTypeEnum
    Private m_BorderStroke As SolidColorBrush
    ''' <summary>
    ''' Double, unlike the Byte stroke thickness of lines and rectangles, so fractional border
    ''' widths are kept.
    ''' </summary>
    Private m_BorderStrokeThickness As Double
    ''' <summary>
    ''' Int16 sizes hold -32768 to 32767; assigning a wider integer outside that range raises
    ''' OverflowException while integer overflow checks are on.
    ''' </summary>
    Private m_Height As Int16
    Private m_Width As Int16

    Protected Friend Property Text As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
        End Set
    End Property
    Protected Friend Property Height As Int16
        Get
            Return m_Height
        End Get
        Set(ByVal value As Int16)
            m_Height = value
        End Set
    End Property
    Protected Friend Property Width As Int16
        Get
            Return m_Width
        End Get
        Set(ByVal value As Int16)
            m_Width = value
        End Set
    End Property
    Protected Friend Property TopBorder As ReportTypes.BorderTypeEnum
        Get
            Return m_TopBorder
        End Get
        Set(ByVal value As ReportTypes.BorderTypeEnum)
            m_TopBorder = value
        End Set
    End Property
    Protected Friend Property BottomBorder As ReportTypes.BorderTypeEnum
        Get
            Return m_BottomBorder
        End Get
        Set(ByVal value As ReportTypes.BorderTypeEnum)
            m_BottomBorder = value
        End Set
    End Property
    Protected Friend Property LeftBorder As ReportTypes.BorderTypeEnum
        Get
            Return m_LeftBorder
        End Get
        Set(ByVal value As ReportTypes.BorderTypeEnum)
            m_LeftBorder = value
        End Set
    End Property
    Protected Friend Property RightBorder As ReportTypes.BorderTypeEnum
        Get
            Return m_RightBorder
        End Get
        Set(ByVal value As ReportTypes.BorderTypeEnum)
            m_RightBorder = value
        End Set
    End Property
    Protected Friend Property BorderStroke As SolidColorBrush
        Get
            Return m_BorderStroke
        End Get
        Set(ByVal value As SolidColorBrush)
            m_BorderStroke = value
        End Set
    End Property
    Protected Friend Property BorderStrokeThickness As Double
        Get
            Return m_BorderStrokeThickness
        End Get
        Set(ByVal value As Double)
            m_BorderStrokeThickness = value
        End Set
    End Property

    Protected Friend Property Format As String
        Get
            Return m_Format
        End Get
        Set(ByVal value As String)
            m_Format = value
        End Set
    End Property

    Protected Friend Property TextHAlignment As TextAlignment
        Get
            Return m_TextHAlignment
        End Get
        Set(ByVal value As TextAlignment)
            m_TextHAlignment = value
        End Set
    End Property

    Protected Friend Property TextVAlignment As VerticalAlignment
        Get
            Return m_TextVAlignment
        End Get
        Set(ByVal value As VerticalAlignment)
            m_TextVAlignment = value
        End Set
    End Property

    Protected Friend Property FontFamilyName As String
        Get
            Return m_FontFamilyName
        End Get
        Set(ByVal value As String)
            m_FontFamilyName = value
        End Set
    End Property

    Protected Friend Property FontStyle As FontStyle
        Get
            Return m_FontStyle
        End Get
        Set(ByVal value As FontStyle)
            m_FontStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Spelled Fontweight but backed by m_FontWeight; Visual Basic names are case-insensitive, so
    ''' callers may also write FontWeight.
    ''' </summary>
    Protected Friend Property Fontweight As FontWeight
        Get
            Return m_FontWeight
        End Get
        Set(ByVal value As FontWeight)
            m_FontWeight = value
        End Set
    End Property

    Protected Friend Property FontSize As Single
        Get
            Return m_FontSize
        End Get
        Set(ByVal value As Single)
            m_FontSize = value
        End Set
    End Property

    Protected Friend Property TextDecoration As ReportTypes.TextDecorationEnum
        Get
            Return m_TextDecoration
        End Get
        Set(ByVal value As ReportTypes.TextDecorationEnum)
            m_TextDecoration = value
        End Set
    End Property

    Protected Friend Property Background As SolidColorBrush
        Get
            Return m_Background
        End Get
        Set(ByVal value As SolidColorBrush)
            m_Background = value
        End Set
    End Property

    Protected Friend Property Foreground As SolidColorBrush
        Get
            Return m_Foreground
        End Get
        Set(ByVal value As SolidColorBrush)
            m_Foreground = value
        End Set
    End Property
End Class

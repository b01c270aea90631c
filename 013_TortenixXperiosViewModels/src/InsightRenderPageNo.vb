' Describes a page-number element for rendering: the text and format string to show, its
' alignment, font, colours, per-side borders and size. Every member is a plain field behind a
' getter and setter with no validation or change notification. Consumers must interpret the stored
' values themselves. Text and Format are kept apart, and nothing in this class applies Format to
' produce Text.
Option Explicit On
Option Strict On

Public Class InsightRenderPageNo
    Inherits InsightRenderObject

    Private m_Text As String
    Private m_Format As String
    ''' <summary>
    ''' Each enum field starts at numeric value 0 until assigned, so an unset alignment, style or
    ''' weight takes whatever member has that value.
    ''' </summary>
    Private m_TextAlignment As TortenixCoreEnums.TextAlignmentEnum
    Private m_FontFamilyName As String
    Private m_FontStyle As TortenixCoreEnums.FontStyleEnum
    Private m_FontWeight As TortenixCoreEnums.FontWeightEnum
    Private m_FontSize As Single
    Private m_TextDecoration As TextDecorationEnum
    ''' <summary>
    ''' Background, Foreground and BorderStroke are free strings with no parsing or checking here.
    ''' An invalid colour only surfaces wherever it is later converted.
    ''' </summary>
    Private m_Background As String
    Private m_Foreground As String
    ''' <summary>
    ''' Each side's border is set on its own, so drawing a full box needs all four assigned.
    ''' </summary>
    Private m_TopBorder As BorderTypeEnum
    Private m_BottomBorder As BorderTypeEnum
    Private m_LeftBorder As BorderTypeEnum
    Private m_RightBorder As BorderTypeEnum
    Private m_BorderStroke As String
    ''' <summary>
    ''' BorderStrokeThickness is a Double while FontSize is a Single. Under Option Strict, assigning
    ''' a Double to FontSize needs CSng.
    ''' </summary>
    Private m_BorderStrokeThickness As Double
    ''' <summary>
    ''' Int16 limits Height and Width to 32767. Wider values must be converted explicitly, and an
    ''' overflowing conversion throws.
    ''' </summary>
    Private m_Height As Int16
    Private m_Width As Int16

    Public Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
        End Set
    End Property

    Public Property Height() As Int16
        Get
            Return m_Height
        End Get
        Set(ByVal value As Int16)
            m_Height = value
        End Set
    End Property

    Public Property Width() As Int16
        Get
            Return m_Width
        End Get
        Set(ByVal value As Int16)
            m_Width = value
        End Set
    End Property

    Public Property TopBorder() As BorderTypeEnum
        Get
            Return m_TopBorder
        End Get
        Set(ByVal value As BorderTypeEnum)
            m_TopBorder = value
        End Set
    End Property

    Public Property BottomBorder() As BorderTypeEnum
        Get
            Return m_BottomBorder
        End Get
        Set(ByVal value As BorderTypeEnum)
            m_BottomBorder = value
        End Set
    End Property

    Public Property LeftBorder() As BorderTypeEnum
        Get
            Return m_LeftBorder
        End Get
        Set(ByVal value As BorderTypeEnum)
            m_LeftBorder = value
        End Set
    End Property

    Public Property RightBorder() As BorderTypeEnum
        Get
            Return m_RightBorder
        End Get
        Set(ByVal value As BorderTypeEnum)
            m_RightBorder = value
        End Set
    End Property

    Public Property BorderStroke() As String
        Get
            Return m_BorderStroke
        End Get
        Set(ByVal value As String)
            m_BorderStroke = value
        End Set
    End Property

    Public Property BorderStrokeThickness() As Double
        Get
            Return m_BorderStrokeThickness
        End Get
        Set(ByVal value As Double)
            m_BorderStrokeThickness = value
        End Set
    End Property

    ''' <summary>
    ''' Holds only the format string. Text is not derived from it, so combining it with a page
    ''' number is left to the consumer.
    ''' </summary>
    Public Property Format() As String
        Get
            Return m_Format
        End Get
        Set(ByVal value As String)
            m_Format = value
        End Set
    End Property

    Public Property TextAlignment() As TortenixCoreEnums.TextAlignmentEnum
        Get
            Return m_TextAlignment
        End Get
        Set(ByVal value As TortenixCoreEnums.TextAlignmentEnum)
            m_TextAlignment = value
        End Set
    End Property

    Public Property FontFamilyName() As String
        Get
            Return m_FontFamilyName
        End Get
        Set(ByVal value As String)
            m_FontFamilyName = value
        End Set
    End Property

    Public Property FontStyle() As TortenixCoreEnums.FontStyleEnum
        Get
            Return m_FontStyle
        End Get
        Set(ByVal value As TortenixCoreEnums.FontStyleEnum)
            m_FontStyle = value
        End Set
    End Property

    Public Property FontWeight() As TortenixCoreEnums.FontWeightEnum
        Get
            Return m_FontWeight
        End Get
        Set(ByVal value As TortenixCoreEnums.FontWeightEnum)
            m_FontWeight = value
        End Set
    End Property

    Public Property FontSize() As Single
        Get
            Return m_FontSize
        End Get
        Set(ByVal value As Single)
            m_FontSize = value
        End Set
    End Property

    Public Property TextDecoration() As TextDecorationEnum
        Get
            Return m_TextDecoration
        End Get
        Set(ByVal value As TextDecorationEnum)
            m_TextDecoration = value
        End Set
    End Property

    Public Property Background() As String
        Get
            Return m_Background
        End Get
        Set(ByVal value As String)
            m_Background = value
        End Set
    End Property

    Public Property Foreground() As String
        Get
            Return m_Foreground
        End Get
        Set(ByVal value As String)
            m_Foreground = value
        End Set
    End Property

End Class

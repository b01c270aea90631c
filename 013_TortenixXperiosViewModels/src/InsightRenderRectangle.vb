' Describes a rectangle for rendering: its size, corner radii, stroke colour and thickness, and
' fill colour. All of these are stored as plain fields without validation or change notification.
Option Explicit On
Option Strict On

Public Class InsightRenderRectangle
    Inherits InsightRenderObject

    Private m_Stroke As String
    Private m_Fill As String
    ''' <summary>
    ''' Byte restricts StrokeThickness to whole numbers from 0 to 255. Under Option Strict, CByte
    ''' rounds fractions and throws OverflowException above 255, so 2.6 becomes 3 and 300 fails.
    ''' </summary>
    Private m_StrokeThickness As Byte
    Private m_Height As Int16
    Private m_Width As Int16
    ''' <summary>
    ''' RadiusX and RadiusY are independent Int16 values, and nothing here limits them to half the
    ''' width or height.
    ''' </summary>
    Private m_RadiusX As Int16
    Private m_RadiusY As Int16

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

    Public Property Stroke() As String
        Get
            Return m_Stroke
        End Get
        Set(ByVal value As String)
            m_Stroke = value
        End Set
    End Property

    Public Property StrokeThickness() As Byte
        Get
            Return m_StrokeThickness
        End Get
        Set(ByVal value As Byte)
            m_StrokeThickness = value
        End Set
    End Property

    Public Property Fill() As String
        Get
            Return m_Fill
        End Get
        Set(ByVal value As String)
            m_Fill = value
        End Set
    End Property

    Public Property RadiusX() As Int16
        Get
            Return m_RadiusX
        End Get
        Set(ByVal value As Int16)
            m_RadiusX = value
        End Set
    End Property

    Public Property RadiusY() As Int16
        Get
            Return m_RadiusY
        End Get
        Set(ByVal value As Int16)
            m_RadiusY = value
        End Set
    End Property

End Class

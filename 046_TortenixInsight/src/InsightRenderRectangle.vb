' Describes a rectangle for a rendered page: its size, outline brush and thickness, fill brush and
' corner radii, on top of the inherited position, opacity and angle. All members are plain stored
' values with no checks, so a renderer reads back exactly what was assigned.
Imports System.Windows.Media


''' <summary>
''' Fill and Stroke are separate brushes, both Nothing until assigned, so a rectangle can have an
''' outline, a fill, both or neither.
''' </summary>
Public Class InsightRenderRectangle
    Inherits InsightRenderObject

    Private m_Stroke As SolidColorBrush
    Private m_Fill As SolidColorBrush
    ''' <summary>
    ''' Byte thickness limits the outline to whole values from 0 to 255, unlike the Double border
    ''' thickness of the form and text classes.
    ''' </summary>
    Private m_StrokeThickness As Byte
    Private m_Height As Int16
    Private m_Width As Int16
    ''' <summary>
    ''' Horizontal and vertical radii are kept separately and both default to 0.
    ''' </summary>
    Private m_RadiusX As Int16
    Private m_RadiusY As Int16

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

    Protected Friend Property Stroke As SolidColorBrush
        Get
            Return m_Stroke
        End Get
        Set(ByVal value As SolidColorBrush)
            m_Stroke = value
        End Set
    End Property
    Protected Friend Property StrokeThickness As Byte
        Get
            Return m_StrokeThickness
        End Get
        Set(ByVal value As Byte)
            m_StrokeThickness = value
        End Set
    End Property

    Protected Friend Property Fill As SolidColorBrush
        Get
            Return m_Fill
        End Get
        Set(ByVal value As SolidColorBrush)
            m_Fill = value
        End Set
    End Property

    Protected Friend Property RadiusX() As Int16
        Get
            Return m_RadiusX
        End Get
        Set(ByVal value As Int16)
            m_RadiusX = value
        End Set
    End Property

    Protected Friend Property RadiusY() As Int16
        Get
            Return m_RadiusY
        End Get
        Set(ByVal value As Int16)
            m_RadiusY = value
        End Set
    End Property

End Class

' Describes a straight line segment for a rendered page as two end points, a stroke brush and a
' whole-number thickness. The start point has no fields of its own: x1 and y1 read and write the
' inherited Left and Top, so moving the start also moves the object's position, and setting Left
' or Top moves the start.
Imports System.Windows.Media


Public Class InsightRenderLine
    Inherits InsightRenderObject

    Private m_Stroke As SolidColorBrush
    ''' <summary>
    ''' Byte, so the thickness is a whole number from 0 to 255.
    ''' </summary>
    Private m_StrokeThickness As Byte

    ''' <summary>
    ''' The end point is kept in its own fields, so changing x1 or y1 leaves x2 and y2 where they
    ''' were; for example, setting x1 from 10 to 20 with x2 at 50 shortens the horizontal span from
    ''' 40 to 30.
    ''' </summary>
    Private m_x2 As Int16
    Private m_y2 As Int16

    Protected Friend Property x1 As Int16
        Get
            Return Me.Left
        End Get
        Set(ByVal value As Int16)
            Me.Left = value
        End Set
    End Property
    Protected Friend Property x2 As Int16
        Get
            Return m_x2
        End Get
        Set(ByVal value As Int16)
            m_x2 = value
        End Set
    End Property

    Protected Friend Property y1 As Int16
        Get
            Return me.Top
        End Get
        Set(ByVal value As Int16)
            me.Top = value
        End Set
    End Property
    Protected Friend Property y2 As Int16
        Get
            Return m_y2
        End Get
        Set(ByVal value As Int16)
            m_y2 = value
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


End Class

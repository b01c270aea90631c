''' <summary>
''' Base class holding opacity, top-left position and rotation angle, shared by the page, shape,
''' image, text and form-field classes that inherit it.
''' </summary>
Public Class InsightRenderObject

    ''' <summary>
    ''' Starts at 0.0 like any Double, not 1.0, until a caller sets it.
    ''' </summary>
    Private m_Opacity As Double
    Private m_Top As Int16
    Private m_Left As Int16
    ''' <summary>
    ''' Int16, so the angle holds whole units only, within -32768 to 32767.
    ''' </summary>
    Private m_Angle As Int16

    Protected Friend Property Opacity As Double
        Get
            Return m_Opacity
        End Get
        Set(ByVal value As Double)
            m_Opacity = value
        End Set
    End Property
    Protected Friend Property Top As Int16
        Get
            Return m_Top
        End Get
        Set(ByVal value As Int16)
            m_Top = value
        End Set
    End Property
    Protected Friend Property Left As Int16
        Get
            Return m_Left
        End Get
        Set(ByVal value As Int16)
            m_Left = value
        End Set
    End Property

    Protected Friend Property Angle As Int16
        Get
            Return m_Angle
        End Get
        Set(ByVal value As Int16)
            m_Angle = value
        End Set
    End Property

End Class

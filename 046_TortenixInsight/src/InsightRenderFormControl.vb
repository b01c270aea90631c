''' <summary>
''' Stores the height, width and border thickness of a form control render object as plain get/set
''' pairs, with no validation. Because Height and Width are Short, they only hold values from -32768
''' to 32767. The border brush and the string-to-string value dictionary are private fields, and no
''' property in this class exposes them.
''' </summary>
Public Class InsightRenderFormControl
    Inherits InsightRenderObject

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

    Protected Friend Property BorderStrokeThickness() As Double
        Get
            Return m_BorderStrokeThickness
        End Get
        Set(ByVal value As Double)
            m_BorderStrokeThickness = value
        End Set
    End Property

    Private m_BorderStroke As System.Windows.Media.SolidColorBrush
    Private m_BorderStrokeThickness As Double

    Private m_Height As Short
    Private m_Width As Short

    Private m_ValueList As Dictionary(Of String, String)
End Class

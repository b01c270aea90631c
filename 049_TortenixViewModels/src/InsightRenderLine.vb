''' <summary>
''' Describes a straight line element on a rendered page. It holds two endpoints as Short
''' coordinates, a stroke given as a string and a byte-sized thickness, on top of the position,
''' angle and opacity from InsightRenderObject.
''' </summary>
Public Class InsightRenderLine
  Inherits InsightRenderObject

  Private m_Stroke As String
  ''' <summary>
  ''' Byte limits the thickness to whole values from 0 to 255.
  ''' </summary>
  Private m_StrokeThickness As Byte
  ''' <summary>
  ''' Endpoint coordinates are Short, limited to -32768 through 32767.
  ''' </summary>
  Private m_x1 As Short
  Private m_y1 As Short
  Private m_x2 As Short
  Private m_y2 As Short

  Public Property X1() As Short
    Get
      Return m_x1
    End Get
    Set(ByVal value As Short)
      m_x1 = value
    End Set
  End Property

  Public Property X2() As Short
    Get
      Return m_x2
    End Get
    Set(ByVal value As Short)
      m_x2 = value
    End Set
  End Property

  Public Property Y1() As Short
    Get
      Return m_y1
    End Get
    Set(ByVal value As Short)
      m_y1 = value
    End Set
  End Property

  Public Property Y2() As Short
    Get
      Return m_y2
    End Get
    Set(ByVal value As Short)
      m_y2 = value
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

End Class

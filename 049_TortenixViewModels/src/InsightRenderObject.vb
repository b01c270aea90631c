''' <summary>
''' Base class for rendered elements, holding the opacity, top and left position and angle shared by
''' InsightRenderLabel, InsightRenderLine, InsightRenderImage and InsightRenderPage.
''' </summary>
Public Class InsightRenderObject

  Private m_Opacity As Double
  Private m_Top As Short
  Private m_Left As Short
  Private m_Angle As Short

  Public Property Opacity() As Double
    Get
      Return m_Opacity
    End Get
    Set(ByVal value As Double)
      m_Opacity = value
    End Set
  End Property

  Public Property Top() As Short
    Get
      Return m_Top
    End Get
    Set(ByVal value As Short)
      m_Top = value
    End Set
  End Property

  Public Property Left() As Short
    Get
      Return m_Left
    End Get
    Set(ByVal value As Short)
      m_Left = value
    End Set
  End Property

  Public Property Angle() As Short
    Get
      Return m_Angle
    End Get
    Set(ByVal value As Short)
      m_Angle = value
    End Set
  End Property

  ''' <summary>
  ''' Sets nothing, so Opacity, Top, Left and Angle all start at 0 unless a caller assigns them.
  ''' </summary>
  Public Sub New()

  End Sub

End Class

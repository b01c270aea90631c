''' <summary>
''' Holds a mutable width and height as Double values, both set by the constructor and replaceable
''' later; the setters store any value, including negatives, without checking.
''' </summary>
Public Class VisualSize

  Public Sub New(ByVal Width As Double,
                 ByVal Height As Double)
    Me.Width = Width
    Me.Height = Height
  End Sub

  Private _Width As Double
  Public Property Width() As Double
    Get
      Return _Width
    End Get
    Set(ByVal value As Double)
      _Width = value
    End Set
  End Property

  Private _Height As Double
  Public Property Height() As Double
    Get
      Return _Height
    End Get
    Set(ByVal value As Double)
      _Height = value
    End Set
  End Property

End Class

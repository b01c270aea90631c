''' <summary>
''' Holds a mutable pair of integer X and Y coordinates, both set by the constructor and replaceable
''' afterwards through plain backing-field properties.
''' </summary>
Public Class VisualPosition

  Public Sub New(ByVal X As Integer,
                 ByVal Y As Integer)
    Me.X = X
    Me.Y = Y
  End Sub

  Private _X As Integer
  Public Property X() As Integer
    Get
      Return _X
    End Get
    Set(ByVal value As Integer)
      _X = value
    End Set
  End Property

  Private _Y As Integer
  Public Property Y() As Integer
    Get
      Return _Y
    End Get
    Set(ByVal value As Integer)
      _Y = value
    End Set
  End Property

End Class

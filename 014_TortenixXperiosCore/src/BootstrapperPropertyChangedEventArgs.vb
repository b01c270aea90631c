''' <summary>
''' Event data carrying a changed property's name, given to the constructor and exposed through the
''' read-write PropertyName.
''' </summary>
Public Class BootstrapperPropertyChangedEventArgs
  Inherits EventArgs

  Private _PropertyName As String
  Public Sub New(PropertyName As String)
    Me.PropertyName = PropertyName
  End Sub

  Public Property PropertyName As String
    Get
      Return _PropertyName
    End Get
    Set
      _PropertyName = Value
    End Set
  End Property
End Class

Public Class BootstrapperPropertyChangedEventArgs
  Inherits EventArgs
  Private _PropertyName As String

  Sub New(ByVal PropertyName As String)
    Me.PropertyName = PropertyName
  End Sub

#Region "Properties"
  ''' <summary>
  ''' Name of the property that was changed
  ''' </summary>
  ''' <returns></returns>
  Public Property PropertyName As String
    Get
      Return _PropertyName
    End Get
    Set(ByVal Value As String)
      _PropertyName = Value
    End Set
  End Property
#End Region

End Class

''' <summary>
''' Event data naming the property whose value changed.
''' </summary>
Public Class PropertyValueChangedEventArgs
    Inherits EventArgs
    Public Property PropertyName As String
    Public Sub New(PropertyName As String)
        MyBase.New
        Me.PropertyName = PropertyName
    End Sub
End Class

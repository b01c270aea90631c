''' <summary>
''' Name must match the XAML x:Class; the XAML root sets base UserControlBaseView.
''' </summary>
Public Class ServiceTypeView
End Class

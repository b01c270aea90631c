''' <summary>
''' Name ties to x:Class; the checkbox binds ShowRegisterKey on the DataContext.
''' </summary>
Public Class TaskResultView
End Class

''' <summary>
''' Name ties to x:Class; the checkbox binds ShowResourceGroup on the DataContext.
''' </summary>
Public Class SubjectView
End Class

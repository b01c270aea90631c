''' <summary>
''' Paired with the XAML x:Class; rename this class and x:Class together.
''' </summary>
Public Class TeachingGroupView
End Class

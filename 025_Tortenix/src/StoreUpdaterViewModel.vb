''' <summary>
''' Declares a view model class that has no members.
''' </summary>
Public Class StoreUpdaterViewModel

End Class

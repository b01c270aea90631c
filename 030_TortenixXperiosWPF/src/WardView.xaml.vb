''' <summary>
''' Declares no members, so this view class adds no fields, methods or handlers.
''' </summary>
Public Class WardView

End Class

''' <summary>
''' Declares no members, so this view class adds no fields, methods or handlers.
''' </summary>
Public Class LKAcademicYearView

End Class

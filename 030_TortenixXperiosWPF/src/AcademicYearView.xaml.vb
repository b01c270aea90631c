''' <summary>
''' Declares an empty class with no members, handlers or logic of its own.
''' </summary>
Public Class AcademicYearView
End Class

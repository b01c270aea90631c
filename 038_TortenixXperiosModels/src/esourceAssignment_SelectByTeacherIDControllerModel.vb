''' <summary>
''' Declares an empty class with no members, base type or attributes.
''' </summary>
Public Class esourceAssignment_SelectByTeacherIDControllerModel

End Class

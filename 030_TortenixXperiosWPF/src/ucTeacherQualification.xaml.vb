''' <summary>
''' Declares a view with no code of its own; UserControlBaseView provides all behaviour.
''' </summary>
Public Class ucTeacherQualification
    Inherits UserControlBaseView
End Class

''' <summary>
''' Declares ucTeacherResourceAssignments, an empty view inheriting all behaviour from
''' UserControlBaseView.
''' </summary>
Public Class ucTeacherResourceAssignments
    Inherits UserControlBaseView
End Class

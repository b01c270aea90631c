''' <summary>
''' Holds no code of its own; UserControlBaseView supplies all behaviour here.
''' </summary>
Public Class ucAuditionExamBoards
    Inherits UserControlBaseView

End Class

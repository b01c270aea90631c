''' <summary>
''' No code-behind logic; the subject grid is declared in the XAML.
''' </summary>
Public Class ucExamBoardGrade
    Inherits UserControlBaseView

End Class

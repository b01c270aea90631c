''' <summary>
''' Adds no members of its own; all of its behaviour comes from BaseViewModel.
''' </summary>
Public Class CallViewModel
    Inherits BaseViewModel


End Class

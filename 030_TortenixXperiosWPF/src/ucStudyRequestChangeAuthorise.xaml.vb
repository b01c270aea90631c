''' <summary>
''' Declares an empty view that takes all of its behaviour from UserControlBaseView.
''' </summary>
Public Class ucStudyRequestChangeAuthorise
    Inherits UserControlBaseView
End Class

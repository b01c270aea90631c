''' <summary>
''' Print view for the exam session pupil list, adding nothing to PrintBaseView.
''' </summary>
Public Class rptExamSessionPupilListView
    Inherits PrintBaseView
End Class

' Print view for the event pupil list, adding nothing to PrintBaseView.
Imports System.Windows.Controls

Public Class rptEventPupilListView
    Inherits PrintBaseView
End Class

' Print view for the study pupil list, adding nothing to PrintBaseView.
Imports Tortenix.Xperios.Core

Public Class rptStudyPupilListView
    Inherits PrintBaseView

End Class

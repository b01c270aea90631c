' Reports whether the pupil reached through PupilID_PupilLK is archived, and always reports False
' in design mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Public Partial Class HireViewModel











































    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive() As Boolean
        Get
            ' Design mode returns False without reading the pupil lookup.
            If Bootstrapper.IsDesignMode Then Return False
            ' Passes on the looked-up pupil's own Archive flag.
            Return PupilID_PupilLK?.Archive
        End Get
    End Property














End Class

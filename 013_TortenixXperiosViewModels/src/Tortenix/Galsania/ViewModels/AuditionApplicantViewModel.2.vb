' Exposes a read-only Boolean flag taken from the Archive value of the record held in
' PupilID_PupilLK, tagged with the tblPupil table and Archive column names.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Shared.ViewModels
Imports Tortenix.Galsania.ViewModels


Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class AuditionApplicantViewModel

    Inherits PupilActivityViewModel
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            ' In design mode, the flag reports False without reading PupilID_PupilLK.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return PupilID_PupilLK?.Archive
            End If
        End Get
    End Property

End Class
End Namespace

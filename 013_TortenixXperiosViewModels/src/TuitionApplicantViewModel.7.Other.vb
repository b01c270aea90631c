' Lines of another version moved out of TuitionApplicantViewModel.7.vb (out of the build, see the vbproj)
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicantViewModel

    Public Async Function UpdateLKDataAsync(ByVal TuitionApplicantProxy As TuitionApplicantProxy) As Task

        ' Requires LKViewModel to be a LKTuitionApplicantViewModel; Nothing makes the member
        ' access throw, and another type makes CType throw.
        Dim LKTuitionApplicant As LKTuitionApplicantModel = CType(LKViewModel, LKTuitionApplicantViewModel).LKTuitionApplicantModel
        LKTuitionApplicantObject.UpdateLKModel(LKTuitionApplicant, TuitionApplicantProxy)

    End Function

End Class

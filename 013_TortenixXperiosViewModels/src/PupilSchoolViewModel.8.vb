' Fills the current item's pupil lookup on demand from the data proxy, and has private loaders
' that only await the pupil ensure method or EnsureSchoolID_SchoolLKLoadedAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy.Models
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Linq

Partial Public Class PupilSchoolViewModel
    Inherits ListModifyItemBaseViewModel

    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        If Item.Pupil IsNot Nothing Then
            Exit Function
        End If

        Dim rply = Await Dataproxy.GetItemByIDAsync(Of LKPupilModel)(Item.PupilID, SCHOOLUID, Me.cancelsource)

        ' An invalid reply throws and leaves Item.Pupil unset, so a later call fetches again.
        If Not rply.IsValid Then
            Throw New Exception("Pupil not found")
        End If

        Item.Pupil = rply.Item

    End Function

    Private Async Function LoadSchoolLKAsync() As Task
        Await EnsureSchoolID_SchoolLKLoadedAsync()
    End Function

    Private Async Function LoadPupilLKAsync() As Task
        Await EnsurePupilID_PupilLKLoadedAsync()
    End Function

End Class

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

' Lines of another version moved out of HireViewModel.26.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    ''' <summary>
    ''' Fills _PupilID and _PupilID_PupilLK with the first pupil in the lookup list, but only when
    ''' no pupil ID is set yet. The list is fetched only while AppModel.CachedLKPupilModelList is
    ''' Nothing. Once it has been assigned, even as an empty list, later calls reuse it and never
    ''' fetch again.
    ''' </summary>
    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        ' Any pupil ID that is already set is kept. This method never replaces it.
        If _PupilID IsNot Nothing Then Return
        If AppModel.CachedLKPupilModelList Is Nothing Then
            AppModel.CachedLKPupilModelList = Await LKProxy.GetLKData(Of LKPupilModel, LKPupilViewModel)()
        End If
        ' An empty list leaves _PupilID as Nothing and the lookup unset, so the pupil fields fall
        ' back to 0, Nothing or False. The count check also stops First() from throwing on an
        ' empty sequence.
        If AppModel.CachedLKPupilModelList.Count <> 0 Then
            ' Index 0 and First() read the same element, so the ID and the lookup always describe
            ' the same pupil.
            _PupilID = AppModel.CachedLKPupilModelList(0).ModelID.Value
            _PupilID_PupilLK = AppModel.CachedLKPupilModelList.First()
        End If
    End Function

End Class

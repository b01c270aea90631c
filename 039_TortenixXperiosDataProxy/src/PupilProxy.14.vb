Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Data.Common
Imports System.Collections.ObjectModel

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy


    Private Sub RelateFromPupils(pupils As IEnumerable(Of PupilModel))
        ' Only added, modified or deleted pupils are processed. VB's Or evaluates both checks,
        ' not just the first.
        For Each pupil In (From bm In pupils Where bm.IsAddedOrModified Or bm.IsDeleted())
            RelateLoadParents(pupil)
            RelateLoadCollections(pupil)

            ' Deleted pupils are related first, like the others, and only then have their
            ' requirement links removed.
            If pupil.IsDeleted Then
                RemovePupilRequirements(pupil)
            End If

        Next
    End Sub

    Private Sub RemovePupilRequirements(pupil As PupilModel)

        ' Nothing to delete when the pupil has no requirement links.
        If pupil.Requirements.Count < 1 Then
            Return
        End If

        ' ToList copies the links into a separate list.
        Dim reqs As List(Of RequirementPupilModel)
        reqs = pupil.Requirements.ToList

        Dim returnObj As Boolean
        returnObj = Me.DeletePupilRequirements(reqs, pupil)

    End Sub
    ''' <summary>
    ''' returns pupil's associated requirements in the class.
    ''' if there are no pupil's of interest, will return an empty collection and not nothing
    ''' </summary>
    ''' <returns>returns a list of RequirementModel found in  the pupil</returns>
    Public Overridable Function GetRequirementsForPupil(pupil As PupilModel) As List(Of RequirementModel)
        Dim ret As New List(Of RequirementModel)
        If pupil Is Nothing Then Return ret 'return an empty collection instead of nothing

        ' One entry per link, in link order; duplicates are kept.
        For Each rp As RequirementPupilModel In pupil.Requirements
            ret.Add(rp.Requirement)
        Next

        Return ret
    End Function

End Class

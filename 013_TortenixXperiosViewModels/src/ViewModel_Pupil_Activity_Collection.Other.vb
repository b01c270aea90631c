Imports System.Text.RegularExpressions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Extensions
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
  ''' TabVisible is raised on the root first, so tab visibility follows the new mode even when no
  ''' reload starts. The three study transfer and progress modes and TransferAuditionToGroup
  ''' reload the list and enable dragging. InviteAudition reloads but returns before AllowDrag is
  ''' set, so dragging keeps its previous value. Every other mode turns dragging off without a
  ''' reload.
    If (PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToStudy) OrElse (PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.ProgressStudy) OrElse (PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferStudyToStudy) Then
      ' The reload runs on a background task and is not awaited. This method returns, and
      ' AllowDrag is set, before the refreshed data arrives.
      Task.Run(
            Async Function() As Task
              Await RefetchCollection(False) ' Reload Data from Database & Update View Model
            End Function)
      AllowDrag = True
      Return
    End If

    If PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToGroup Then
      Task.Run(
            Async Function() As Task
              Await RefetchCollection(False) ' Reload Data from Database & Update View Model
            End Function)
      AllowDrag = True
      Return
    End If

    If PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.TransferAuditionToGroup Then
      Task.Run(
            Async Function() As Task
              Await RefetchCollection(False) ' Reload Data from Database & Update View Model
            End Function)
      Return
    End If

    If PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.InviteAudition Then

      ' AllowDrag is not touched on this path.
      Task.Run(
          Async Function() As Task
            Await RefetchCollection(False) ' Reload Data from Database & Update View Model
          End Function)
      Return
    End If

End Class

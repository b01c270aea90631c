' Saves the diary being edited through its edit view model, blocking overlapping saves, then
' either shows an error or closes the flyin panel, and finally redisplays the selected activity.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.DataProxy
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports System.Collections.ObjectModel

''' <summary>
''' Collection class for storing DiaryViewModels
''' </summary>

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)

#Region "Private Sub - SaveAsync"
    Private Async Function SaveAsync() As Task
        ' Returns at once while a save is running, so a repeated trigger cannot start a second
        ' SaveDataAsync during the await.
        If Me.EditDiaryInfoViewModel.UpdateInProgress Then Exit Function
        Me.EditDiaryInfoViewModel.UpdateInProgress = True
        Dim lServerReplyContext As ServerReplyContext = Await Me.EditDiaryInfoViewModel.SaveDataAsync()
        If lServerReplyContext.Success = False Then
            BaseViewModel.DisplayErrorMessage("Save Diary", lServerReplyContext.ErrorContext, True, Nothing)
        Else
            'Disable the flyin panel:
            Me.DisplayContainerViewModel.FlyinPanelShow = False
        End If
        ' Cleared after either outcome so the next save can run.
        Me.EditDiaryInfoViewModel.UpdateInProgress = False

        'Redisplay the diary data
        Me.CurrentVenueListViewModel = Me.EditDiaryInfoViewModel.SelectedActivity
    End Function

#End Region


End Class

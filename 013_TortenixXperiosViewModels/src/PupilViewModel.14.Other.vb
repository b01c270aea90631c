#Region "Imports"

Imports System.Runtime.CompilerServices
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class PupilViewModel

    'New Item cancelled and returned to ViewMode
    Public Overrides Function AfterCancelNewItemAsync() As Task
        ' The toolbar is refreshed after the contact's cancel, so the buttons reflect the state
        ' after cancelling.
        AddHandler ContactViewModel.AfterCancel, Sub() RefreshToolbar()
        Return MyBase.AfterCancelNewItemAsync()
    End Function

    'Item refreshed
    Public Overrides Function AfterRefreshItemAsync() As Task(Of ServerReplyContext)
        AddHandler ContactViewModel.AfterRefresh, Sub() RefreshToolbar()
        Return MyBase.AfterRefreshItemAsync
    End Function

    Public Overrides Function AfterSaveItemAsync() As Task(Of ServerReplyContext)
        ' Once the contact has saved, the flyin panel closes, the mode returns to MaintainPupil
        ' and the toolbar is rebuilt to match the new mode.
        AddHandler ContactViewModel.AfterSave, Sub()
                                                   DisplayContainerViewModel.FlyinPanelShow = False

                                                   'Clear down the contact View Model
                                                   ViewModelMode = PupilViewModel.ViewModelModeEnum.MaintainPupil

                                                   ToolbarCoordinator.RefreshToolbarOnce()
                                               End Sub
        Return MyBase.AfterSaveItemAsync()
    End Function

End Class

Imports Tortenix.Xperios.Core

''' <summary>
''' One display slot: a view, its view model or report view model, the menu key, and the session
''' opened for that key.
''' </summary>
Partial Public Class DisplayPanelViewModel
    Inherits BaseViewModel
    Implements IDisplayPanelViewModel

    Public Property ToolbarCoordinator As ToolbarRefreshCoordinator Implements IDisplayPanelViewModel.ToolbarCoordinator


    Public Property ViewModel As IUpdateableViewModel Implements IDisplayPanelViewModel.ViewModel
        Get
            Return m_ViewModel
        End Get
        Set(value As IUpdateableViewModel)
            If ChangePropertyValue(m_ViewModel, value) Then
                RaisePropertyChanged()
                ' Each non-null view model gets the panel back-reference and a new coordinator
                ' bound to its own RefreshToolBar. Setting Nothing leaves the previous coordinator
                ' in place.
                If value IsNot Nothing Then
                    ViewModel.SetDisplayPanelViewModel(Me)
                    ToolbarCoordinator = New ToolbarRefreshCoordinator(AddressOf ViewModel.RefreshToolBar)
                End If
            End If
        End Set
    End Property

    Private m_ReportViewModel As IReportBaseViewModel
    Public Property ReportViewModel As IReportBaseViewModel Implements IDisplayPanelViewModel.ReportViewModel
        Get
            Return m_ReportViewModel
        End Get
        Set(value As IReportBaseViewModel)
            If ChangePropertyValue(m_ReportViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_MenuItemKey As String
    ''' <summary>
    ''' An empty key means the panel runs without a session.
    ''' </summary>
    Public Property MenuItemKey As String Implements IDisplayPanelViewModel.MenuItemKey
        Get
            Return m_MenuItemKey
        End Get
        Set(value As String)
            If ChangePropertyValue(m_MenuItemKey, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Private m_Session As ISession

    Public Sub StartSession() Implements IDisplayPanelViewModel.StartSession
        ' Without a session manager, Session is left unchanged. Call EndSession before starting
        ' again, because a new session simply replaces the reference.
        If Bootstrapper.SessionManager IsNot Nothing Then
            Session = Bootstrapper.SessionManager.StartSession(MenuItemKey)
        End If
    End Sub

End Class

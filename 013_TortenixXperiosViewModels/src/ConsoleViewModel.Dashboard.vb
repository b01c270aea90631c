' The user's dashboard, which the console shows while DashboardMode is Dashboards (030 ConsoleView).
Partial Public Class ConsoleViewModel

    Private m_DashboardViewModel As DashboardViewModel

    ''' <summary>
    ''' The user's dashboard, made afresh each time the Dashboard button is pressed.
    ''' </summary>
    Public Property DashboardViewModel As DashboardViewModel
        Get
            Return m_DashboardViewModel
        End Get
        Set(value As DashboardViewModel)
            If ChangePropertyValue(m_DashboardViewModel, value) Then RaisePropertyChanged(NameOf(DashboardViewModel))
        End Set
    End Property

    ''' <summary>
    ''' Opens the user's dashboard with the user's dashboard parts (DashboardPartViewModelCollection.GetLookupByUserIDAsync);
    ''' a failed load is shown, and the dashboard opens without parts.
    ''' </summary>
    Private Async Function LoadDashboardAsync() As Task
        Dim Dashboard As New DashboardViewModel
        ' A panel of its own, which coordinates its toolbar as the container's panels do, in the
        ' console's container (as DisplayDashboardView sets it).
        Dim Panel As New DisplayPanelViewModel With {.ViewModel = Dashboard}
        Dashboard.SetDisplayContainerViewModel(DisplayContainerViewModel)
        Dashboard.InitialiseViewModel()
        Await Dashboard.InitialiseDataloadAsync()
        Dim Reply = Await Dashboard.DashboardPartViewModelCollection.GetLookupByUserIDAsync(XperiosViewModel.CurrentUserModel.UserID)
        If Not Reply.Success Then DisplayErrorMessage(Dashboard.DashboardPartViewModelCollection.Dashboard_Label, Reply.ErrorContext, True)
        DashboardViewModel = Dashboard
    End Function

End Class

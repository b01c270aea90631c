''' <summary>
''' Display panel contract: a view, updatable and report view models, a toolbar coordinator, a menu
''' key, and a session that can be started and ended.
''' </summary>
Public Interface IDisplayPanelViewModel

    Property View As Object
    Property ViewModel As IUpdateableViewModel
    Property ReportViewModel As IReportBaseViewModel
    Property ToolbarCoordinator As ToolbarRefreshCoordinator
    Property MenuItemKey As String
    Property Session As ISession

    Sub StartSession()
    Sub EndSession()

End Interface

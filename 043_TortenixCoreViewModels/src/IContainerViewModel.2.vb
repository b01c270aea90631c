''' <summary>
''' Hosts a main panel and a flyin panel, and FlyinPanelShow controls whether the flyin panel shows.
''' </summary>
Partial Public Interface IContainerViewModel

    Property TaskViewModelCollection As ITaskViewModelCollection
    ReadOnly Property ChildViewModel As IUpdateableViewModel
    Property MainDisplayPanel As IDisplayPanelViewModel
    Property FlyinPanel As IDisplayPanelViewModel
    ReadOnly Property RecordCardViewModel As IRecordCardBaseViewModel
    Property IsPopout As Boolean

    Function PopoutViewAsync(MenuItem As MenuItem) As Task
    Sub PopoutFlyout()
    Sub Clear()

    Property FlyinPanelShow As Boolean

End Interface

''' <summary>
''' Hosts a main panel and a flyin panel, and FlyinPanelShow controls whether the flyin panel shows.
''' </summary>
Public Interface IContainerViewModel

    Property LKViewModelCollection As ILKBaseViewModelCollection
    Property TaskViewModelCollection As ITaskViewModelCollection
    ReadOnly Property ChildViewModel As IUpdateableViewModel
    Property MenuItem As MenuItem
    Property ContainerID As Guid
    Property MainDisplayPanel As IDisplayPanelViewModel
    Property FlyinPanel As IDisplayPanelViewModel
    ReadOnly Property RecordCardViewModel As IRecordCardBaseViewModel
    Property IsPopout As Boolean

    ''' <summary>
    ''' Asynchronous check whose Boolean result says whether an update is required.
    ''' </summary>
    Function UpdateRequiredAsync() As Task(Of Boolean)
    Function PopoutViewAsync(MenuItem As MenuItem) As Task
    Sub PopoutFlyout()
    Sub Closing()
    Sub Clear()

    Property FlyinPanelShow As Boolean

End Interface

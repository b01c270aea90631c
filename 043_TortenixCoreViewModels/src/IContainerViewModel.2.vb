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
    ''' <summary>Hides the fly-in panel (FlyinPanelShow off); its panel stays set.</summary>
    Sub HideFlyInPanel()
    ''' <summary>
    ''' A view model shown in a popup over the container, hidden through its Hide; Nothing while none
    ''' shows (the containers show their dialogs in the fly-in panel).
    ''' </summary>
    Property PopupDisplayViewModel As Object

End Interface

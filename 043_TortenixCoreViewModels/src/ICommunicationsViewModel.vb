''' <summary>
''' A communications dialog handed to IViewLoader.ProcessCommunication; it carries the contact
''' activity that the message is recorded against. The view loader shows it in the fly-in panel of
''' its DisplayContainerViewModel, sets its CloseAction and refreshes its toolbar, all of which the
''' dialog has as an updateable view model.
''' </summary>
Public Interface ICommunicationsViewModel
    Inherits IUpdateableViewModel
    Property ContactActivityModel As Global.Tortenix.Xperios.Models.ContactActivityModel
End Interface

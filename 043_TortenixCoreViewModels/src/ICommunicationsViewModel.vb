''' <summary>
''' A communications dialog handed to IViewLoader.ProcessCommunication; it carries the contact
''' activity that the message is recorded against.
''' </summary>
Public Interface ICommunicationsViewModel
    Property ContactActivityModel As Global.Tortenix.Xperios.Models.ContactActivityModel
End Interface

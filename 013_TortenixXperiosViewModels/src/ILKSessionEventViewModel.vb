' View-model contract over a settable LKSessionEventModel, exposing a read-only session ID,
' timestamp and JSON event text.
Imports Tortenix.Xperios.Models
Public Interface ILKSessionEventViewModel
    Inherits ILKBaseViewModel


    Property LKSessionEventModel As LKSessionEventModel

    ReadOnly Property SessionID As Guid
    ReadOnly Property DateTimeStamp As DateTime
    ReadOnly Property EventJson As String

End Interface

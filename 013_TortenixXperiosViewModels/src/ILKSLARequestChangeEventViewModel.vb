' Declares a read-only view of an event recorded against an SLA change request, backed by an
' LKSLARequestChangeEventModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKSLARequestChangeEventViewModel
    Inherits ILKBaseViewModel

    Property LKSLARequestChangeEventModel As LKSLARequestChangeEventModel

    ReadOnly Property SLARequestChange As Guid
    ReadOnly Property ContactID As Guid
    ReadOnly Property EventType As String
    ''' <summary>
    ''' Non-nullable, so every event exposes a time, while EventType and EventDetail are free
    ''' strings.
    ''' </summary>
    ReadOnly Property EventDateTime As DateTime
    ReadOnly Property EventDetail As String

End Interface

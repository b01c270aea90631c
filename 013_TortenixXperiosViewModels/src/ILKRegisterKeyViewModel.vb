' Declares a read-only view of a register key over an LKRegisterKeyModel, exposing its character,
' colour and presence, charging and selection flags.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKRegisterKeyViewModel
    Inherits ILKBaseViewModel

    Property LKRegisterKeyModel As LKRegisterKeyModel

    ReadOnly Property RegisterKeyDsc As String
    ReadOnly Property RegisterKeyChar As String
    ReadOnly Property Present As Boolean
    ReadOnly Property Chargeable As Boolean
    ''' <summary>
    ''' Held as a string, so the interface enforces no colour format.
    ''' </summary>
    ReadOnly Property ColourHex As String
    ReadOnly Property ParentCanSelect As Boolean
    ReadOnly Property AbsentReasonProvided As Boolean

End Interface

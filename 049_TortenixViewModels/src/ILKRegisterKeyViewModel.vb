Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKRegisterKeyViewModel
    Inherits ILKBaseViewModel
    Property LKRegisterKeyModel As LKRegisterKeyModel
    ReadOnly Property RegisterKeyDsc As String
    ''' <summary>
    ''' RegisterKeyChar is a String, so nothing here limits it to one character.
    ''' </summary>
    ReadOnly Property RegisterKeyChar As String
    ReadOnly Property Present As Boolean
    ReadOnly Property Chargeable As Boolean
    ReadOnly Property Colour As String
    ''' <summary>
    ''' Colour and ColourHex are separate Strings; nothing here keeps them in step.
    ''' </summary>
    ReadOnly Property ColourHex As String
End Interface

' Declares a view model for a contact tag with a description, tag text, colour string and a Byte
' type from 0 to 255.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKContactTagViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKContactTagModel As LKContactTagModel

  ReadOnly Property ContactTagDsc As String
  ReadOnly Property ContactTag As String
  ReadOnly Property ContactTagColour As String
  ReadOnly Property ContactTagType As Byte

#End Region

End Interface

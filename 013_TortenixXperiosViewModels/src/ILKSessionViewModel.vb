' View-model contract over a settable LKSessionModel. EndDateTime is nullable and may be Nothing,
' while StartDateTime always holds a value.
Imports Tortenix.Xperios.Models
Public Interface ILKSessionViewModel
    Inherits ILKBaseViewModel


    Property LKSessionModel As LKSessionModel

    ReadOnly Property UserID As Guid
    ReadOnly Property MenuItemKey As String
    ReadOnly Property StartDateTime As DateTime
    ReadOnly Property EndDateTime As DateTime?

End Interface

' Code-behind for the resource disposal view; it only inherits UserControlBaseView, adding
' nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels

Public Class ucResourceDisposal
    Inherits UserControlBaseView
End Class

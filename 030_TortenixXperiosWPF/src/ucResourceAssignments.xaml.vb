' Code-behind for the resource assignments view; it adds no members to UserControlBaseView.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels

Public Class ucResourceAssignments
    Inherits UserControlBaseView

End Class

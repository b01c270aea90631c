' Code-behind for the hire summary view; it declares no members beyond UserControlBaseView.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels

Public Class ucResourceHireSummary
    Inherits UserControlBaseView
End Class

' Code-behind for the resource-assign view; it declares no members beyond what UserControlBaseView
' provides.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Imports System.Windows.Controls

Public Class ucResourceAssign
    Inherits UserControlBaseView

End Class

' Code-behind for the resource location view; it adds nothing beyond the inherited
' UserControlBaseView.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Imports System.Windows.Controls

Public Class ucResourceLocation
    Inherits UserControlBaseView

End Class

' Code-behind for the from-repair view; behaviour comes entirely from UserControlBaseView and its
' XAML.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Imports System.Windows.Controls

Public Class ucResourceFromRepair
    Inherits UserControlBaseView

End Class

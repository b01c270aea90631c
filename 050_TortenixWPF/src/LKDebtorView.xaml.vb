' Code-behind for this view; it only inherits LKBaseView, adding no members.
Imports System.Windows.Controls

Public Class LKDebtorView
    Inherits Tortenix.Core.WPF.LKBaseView

End Class

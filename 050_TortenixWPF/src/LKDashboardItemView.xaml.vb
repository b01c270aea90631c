' Code-behind for this view, declaring no members of its own beyond LKBaseView.
Imports System.Windows.Controls

Public Class LKDashboardItemView
    Inherits Tortenix.Core.WPF.LKBaseView


End Class

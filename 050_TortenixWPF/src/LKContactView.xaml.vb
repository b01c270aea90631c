' Code-behind for this view, relying entirely on members inherited from LKBaseView.
Imports System.Windows.Controls

Public Class LKContactView
    Inherits Tortenix.Core.WPF.LKBaseView


End Class

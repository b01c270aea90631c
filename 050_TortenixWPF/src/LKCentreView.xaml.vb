' Code-behind for this view, adding no members beyond what LKBaseView provides.
Imports System.Windows.Controls

Public Class LKCentreView
    Inherits Tortenix.Core.WPF.LKBaseView


End Class

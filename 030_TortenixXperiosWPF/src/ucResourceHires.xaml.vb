' Code-behind for the resource hires view; all behaviour comes from UserControlBaseView and its
' XAML.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels

Public Class ucResourceHires
    Inherits UserControlBaseView
End Class

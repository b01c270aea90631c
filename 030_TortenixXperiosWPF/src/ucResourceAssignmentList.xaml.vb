' Code-behind for the assignment list view; behaviour is inherited from UserControlBaseView and
' the XAML.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels

Public Class ucResourceAssignmentList
    Inherits UserControlBaseView

End Class

' Code-behind for the category type view; all logic sits in UserControlBaseView and its XAML.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels

Public Class ucResourceCategoryType
    Inherits UserControlBaseView

End Class

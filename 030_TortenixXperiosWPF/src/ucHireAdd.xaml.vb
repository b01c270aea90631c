' Code-behind for the hire-add view; it adds nothing beyond UserControlBaseView and its XAML.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Imports System.Windows.Controls

Public Class ucHireAdd
    Inherits UserControlBaseView


End Class

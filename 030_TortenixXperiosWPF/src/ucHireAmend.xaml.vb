' Code-behind for the hire-amend view; all behaviour comes from UserControlBaseView and its XAML.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Imports System.Windows.Controls

Public Class ucHireAmend
    Inherits UserControlBaseView


End Class

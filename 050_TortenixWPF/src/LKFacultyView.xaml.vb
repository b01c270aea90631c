' Declares a view that adds no members and relies entirely on LKBaseView.
Imports System.Windows.Controls
Public Class LKFacultyView : Inherits Tortenix.Core.WPF.LKBaseView
End Class

' Declares a view class with an empty body, so every member it has is inherited from LKBaseView.
Imports System.Windows.Controls
Public Class LKFAQView : Inherits Tortenix.Core.WPF.LKBaseView
End Class

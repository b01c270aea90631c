' Declares a view class with no members of its own, so all behaviour comes from LKBaseView.
Imports System.Windows.Controls
Public Class LKExamBoardView : Inherits Tortenix.Core.WPF.LKBaseView
End Class

' Declares a view class that adds nothing beyond what LKBaseView provides.
Imports System.Windows.Controls
Public Class LKInterestSourceView : Inherits Tortenix.Core.WPF.LKBaseView
End Class

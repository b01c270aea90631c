' Declares a view class with no code of its own, so its behaviour is that of LKBaseView.
Imports System.Windows.Controls
Public Class LKGenreView : Inherits Tortenix.Core.WPF.LKBaseView
End Class

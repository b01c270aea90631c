' Declares a view type with an empty body, so only inherited LKBaseView members apply.
Imports System.Windows.Controls
Public Class LKGroupView : Inherits Tortenix.Core.WPF.LKBaseView
End Class

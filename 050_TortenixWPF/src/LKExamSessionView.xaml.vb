' Declares a view type that adds nothing, so it behaves exactly as LKBaseView does.
Imports System.Windows.Controls
Public Class LKExamSessionView : Inherits Tortenix.Core.WPF.LKBaseView
End Class

Imports Tortenix.ViewModels
Imports System.Windows.Controls.Primitives

Public Partial Class ResourceView

End Class

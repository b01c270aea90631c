' Declares a bursary view that adds no members of its own to UserControlBaseView.
Imports System.Windows.Controls.Primitives

Public Class BursaryView : Inherits UserControlBaseView
End Class

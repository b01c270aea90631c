' Declares a view that adds no members and relies fully on LKBaseView for its behaviour.
Imports System.Windows.Controls
Imports Tortenix.Core.WPF
Imports System.Windows
Public Class LKQnADocumentView
    Inherits LKBaseView


End Class

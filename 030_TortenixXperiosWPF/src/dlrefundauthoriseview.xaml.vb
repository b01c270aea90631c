' Declares an empty view whose behaviour comes entirely from the inherited UserControlBaseView.
Imports System.Windows.Controls


Public Class DLRefundAuthoriseView
    Inherits UserControlBaseView
End Class

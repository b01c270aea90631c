' Declares a view with no members of its own; all behaviour comes from UserControlBaseView.
Imports System.Windows.Controls

Public Class DLCreditAuthoriseView
    Inherits UserControlBaseView
End Class

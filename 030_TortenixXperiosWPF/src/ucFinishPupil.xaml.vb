' Declares a view with no members; UserControlBaseView supplies everything it does.
Imports System.Windows.Controls


Public Class ucFinishPupil
    Inherits UserControlBaseView
End Class

' Declares a view class that adds no members of its own and relies entirely on what it inherits
' from UserControlBaseView.
Imports System.Windows.Controls

Public Class ucPupil
    Inherits UserControlBaseView

End Class

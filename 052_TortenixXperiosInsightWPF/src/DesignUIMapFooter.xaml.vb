' Declares an empty UserControl subclass with no behaviour of its own.
Imports System.Windows.Controls

Public Class DesignUIMapFooter
    Inherits UserControl

End Class

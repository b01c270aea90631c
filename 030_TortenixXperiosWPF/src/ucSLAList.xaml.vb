Imports System.Windows.Media.Animation

Partial Public Class ucSLAList
    Inherits UserControlBaseView
End Class

Imports System.Windows.Controls


Partial Public Class DesignUIMapDetail
    Inherits UserControl

End Class

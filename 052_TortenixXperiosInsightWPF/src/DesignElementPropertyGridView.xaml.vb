Imports System.Windows.Controls

Partial Public Class DesignElementPropertyGridView
    Inherits UserControl

End Class

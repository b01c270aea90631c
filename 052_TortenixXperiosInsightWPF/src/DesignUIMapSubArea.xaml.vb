Imports System.Windows.Controls

Partial Public Class DesignUIMapSubArea
    Inherits UserControl

End Class

Imports System.Windows.Controls

Partial Public Class DesignUICanvas
    Inherits UserControl
End Class

Imports System.Windows.Controls

Partial Public Class DesignUIArea
    Inherits UserControl

End Class

Imports System.Windows.Controls

Partial Public Class DesignUISubArea
    Inherits UserControl

End Class

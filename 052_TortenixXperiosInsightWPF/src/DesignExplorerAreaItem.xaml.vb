Imports System.Windows.Controls

Partial Public Class DesignExplorerAreaItem
    Inherits UserControl

End Class

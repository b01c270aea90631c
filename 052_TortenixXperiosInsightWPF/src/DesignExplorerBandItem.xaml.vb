Imports System.Windows.Controls

Partial Public Class DesignExplorerBandItem
    Inherits UserControl

End Class

Imports System.Windows.Controls

Partial Public Class DesignUIBand
    Inherits UserControl

End Class

Imports System.Windows.Controls

Partial Public Class DesignUIBaseField
    Inherits UserControl

End Class

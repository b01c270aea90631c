Imports System.Windows.Controls

Partial Public Class DesignUIRulerArea
    Inherits UserControl

End Class

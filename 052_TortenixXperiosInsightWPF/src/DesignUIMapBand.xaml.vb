Imports System.Windows
Imports System.Windows.Controls

Partial Public Class DesignUIMapBand
    Inherits UserControl


End Class

Imports System.Windows.Controls

Partial Public Class ucTableColumnEnumValues
    Inherits UserControlBaseView
End Class

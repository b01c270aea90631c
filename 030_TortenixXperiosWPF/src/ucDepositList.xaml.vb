Imports System.Windows
Imports System.Windows.Controls

Partial Public Class ucDepositList : Inherits UserControlBaseView

End Class

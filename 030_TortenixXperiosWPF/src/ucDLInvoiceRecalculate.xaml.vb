Imports System.Windows
Imports System.Windows.Controls

Partial Public Class ucDLInvoiceRecalculate : Inherits UserControlBaseView

End Class

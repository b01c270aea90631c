Imports System.Windows
Imports System.Windows.Controls

Partial Public Class ucDLInvoiceSummary : Inherits UserControlBaseView

End Class

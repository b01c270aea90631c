Imports System.Windows
Imports System.Windows.Controls

Partial Public Class ucDLInvoiceShowCalculate : Inherits UserControlBaseView

    
End Class

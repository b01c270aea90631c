Imports System.Windows
Imports System.Windows.Controls

Partial Public Class ucDLInvoiceCollectionSummary : Inherits UserControlBaseView


End Class

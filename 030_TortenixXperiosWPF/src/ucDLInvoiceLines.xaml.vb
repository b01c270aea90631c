''' <summary>
''' Adds no members of its own, so all behavior comes from the inherited UserControlBaseView.
''' </summary>
Public Class ucDLInvoiceLines : Inherits UserControlBaseView

End Class

' Code-behind with no members of its own; it only inherits UserControlBaseView.
Imports System.Windows.Controls

Public Class BusManDebtorInvoicesView
    Inherits UserControlBaseView
End Class

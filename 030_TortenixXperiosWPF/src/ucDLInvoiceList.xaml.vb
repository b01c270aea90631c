' Declares a view with no members of its own, relying wholly on UserControlBaseView.
Imports System.Windows
Imports System.Windows.Controls
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels.ViewModel

Public Class ucDLInvoiceList : Inherits UserControlBaseView

End Class

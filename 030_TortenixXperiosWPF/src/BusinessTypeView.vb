' Declares a business-type view that defines no members beyond those UserControlBaseView supplies.
Imports System.Windows.Controls.Primitives

Public Class BusinessTypeView : Inherits UserControlBaseView
End Class

' Declares a configuration view that defines no members beyond those UserControlBaseView supplies.
Imports System.Windows.Controls.Primitives

Public Class ConfigurationView : Inherits UserControlBaseView
End Class

' A view built on UserControlBaseView that declares no members of its own.
Imports System.Windows.Controls

Public Class ucAPIKeysView
	Inherits UserControlBaseView

End Class

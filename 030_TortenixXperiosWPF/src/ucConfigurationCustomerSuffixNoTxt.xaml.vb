' A configuration view that relies entirely on UserControlBaseView and declares no members.
Imports System.Windows.Controls

Public Class ucConfigurationCustomerSuffixNoTxt
	Inherits UserControlBaseView

End Class

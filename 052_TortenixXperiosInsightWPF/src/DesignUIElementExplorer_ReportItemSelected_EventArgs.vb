' Event data carrying one report element, set through the constructor.
Imports Tortenix.Xperios.ViewModels

Public Class DesignUIElementExplorer_ReportItemSelected_EventArgs
	Inherits EventArgs
	Public ReportElement As ReportElement

	Public Sub New(ReportElement As ReportElement)
		Me.ReportElement = ReportElement
	End Sub

End Class

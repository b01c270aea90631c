' Event data carrying the affected report elements, a property name and a property value, all set
' by the constructor.
Imports Tortenix.Xperios.ViewModels

Public Class UIElementPropertyGrid_Modified_EventArgs
	Inherits EventArgs

	Public ReportElements As ReportElement()
		Public PropertyName As String

	Public PropertyValue As Object


	Public Sub New(ReportElements As ReportElement(), PropertyName As String, PropertyValue As Object)
		Me.ReportElements = ReportElements
		Me.PropertyName = PropertyName
		Me.PropertyValue = PropertyValue
	End Sub

End Class

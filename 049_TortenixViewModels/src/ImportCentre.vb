' Holds one imported centre as its identifier and name.
Imports System.ComponentModel.DataAnnotations
Public Class ImportCentre
	Implements IImportLinkedList

	Public Property CentreID As Guid
	Public Property CentreName As String

End Class

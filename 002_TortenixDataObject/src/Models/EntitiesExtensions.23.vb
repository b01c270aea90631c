' Visits the tblProduct and then the parent tblQuote of a tblQuoteLine, skipping either when it is
' Nothing.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblQuoteLine(entity As tblQuoteLine, ByVal visitor As EntitiesIterator)
		If entity.tblProduct IsNot Nothing Then visitor.Visit(entity.tblProduct)
		If entity.tblQuote IsNot Nothing Then visitor.Visit(entity.tblQuote)
	End Sub

End Class
End Namespace

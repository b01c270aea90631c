' Visits a tblQuote's invoice and opportunity when set, then each of its quote lines.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblQuote(entity As tblQuote, ByVal visitor As EntitiesIterator)
		If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
		If entity.tblOpportunity IsNot Nothing Then visitor.Visit(entity.tblOpportunity)
		' Each quote line points back to this quote in TraversetblQuoteLine.
		If entity.tblQuoteLines IsNot Nothing Then
 For Each item As tblQuoteLine In entity.tblQuoteLines
			visitor.Visit(item)
 Next
End If
	End Sub

End Class
End Namespace

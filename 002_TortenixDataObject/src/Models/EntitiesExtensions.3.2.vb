' Visits a tblProduct's ledger code, each opportunity line, product group, VAT code and each quote
' line, in that order, skipping links that are Nothing.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblProduct(entity As tblProduct, ByVal visitor As EntitiesIterator)
		If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
		If entity.tblOpportunityLines IsNot Nothing Then
 For Each item As tblOpportunityLine In entity.tblOpportunityLines
			visitor.Visit(item)
 Next
End If
		' The product group lists this product in its tblProducts, making a two-way link.
		If entity.tblProductGroup IsNot Nothing Then visitor.Visit(entity.tblProductGroup)
		If entity.tblVATCode IsNot Nothing Then visitor.Visit(entity.tblVATCode)
		If entity.tblQuoteLines IsNot Nothing Then
 For Each item As tblQuoteLine In entity.tblQuoteLines
			visitor.Visit(item)
 Next
End If
	End Sub

End Class
End Namespace

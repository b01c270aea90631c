' Passes each single-valued link of a tblPupilBillingPeriod to the EntitiesIterator in statement
' order, skipping those that are Nothing. These links include two invoice references and two
' remission references.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPupilBillingPeriod(entity As tblPupilBillingPeriod, ByVal visitor As EntitiesIterator)
		If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
		If entity.tblBillingPeriod IsNot Nothing Then visitor.Visit(entity.tblBillingPeriod)
		' The invoice is reached through two properties, so one tblDLInvoice referenced by both is
		' visited twice in a row.
		If entity.tblDLInvoiceByInvoiceTransID IsNot Nothing Then visitor.Visit(entity.tblDLInvoiceByInvoiceTransID)
		If entity.tblDLInvoiceBySubsidyInvoiceTransID IsNot Nothing Then visitor.Visit(entity.tblDLInvoiceBySubsidyInvoiceTransID)
		If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
		If entity.tblInternalBilling IsNot Nothing Then visitor.Visit(entity.tblInternalBilling)
		If entity.tblPupilTuition IsNot Nothing Then visitor.Visit(entity.tblPupilTuition)
		If entity.tblSubsidy IsNot Nothing Then visitor.Visit(entity.tblSubsidy)
		If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
		' The two remission links behave the same way, and here the payer link comes second.
		If entity.tblRemissionByRemission IsNot Nothing Then visitor.Visit(entity.tblRemissionByRemission)
		If entity.tblRemissionByPayerRemission IsNot Nothing Then visitor.Visit(entity.tblRemissionByPayerRemission)
	End Sub

End Class
End Namespace

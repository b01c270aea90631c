' Hands each single link of a tblPupilTuitionCredit to the EntitiesIterator in statement order,
' skipping those that are Nothing. The links run from billing type through ledger code and payslip
' line to pupil and debtor.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPupilTuitionCredit(entity As tblPupilTuitionCredit, ByVal visitor As EntitiesIterator)
		If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
		If entity.tblDepartment IsNot Nothing Then visitor.Visit(entity.tblDepartment)
		If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
		If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
		If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
		' The payslip line here lists this credit among its tblPupilTuitionCredits, so the link
		' runs both ways.
		If entity.tblPayslipLine IsNot Nothing Then visitor.Visit(entity.tblPayslipLine)
		If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
		If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
		If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
	End Sub

End Class
End Namespace

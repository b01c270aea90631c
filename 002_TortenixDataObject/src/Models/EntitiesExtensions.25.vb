' Passes a tblPayslipLine's billing type, payslip, each sub-line, each tuition credit, invoice set
' and debtor to the EntitiesIterator in that order, skipping unset links.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPayslipLine(entity As tblPayslipLine, ByVal visitor As EntitiesIterator)
		If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
		If entity.tblPayslip IsNot Nothing Then visitor.Visit(entity.tblPayslip)
		' Sub-lines and credits both point back to this line, so it can be reached again from
		' either.
		If entity.tblPayslipSubLines IsNot Nothing Then
 For Each item As tblPayslipSubLine In entity.tblPayslipSubLines
			visitor.Visit(item)
 Next
End If
		If entity.tblPupilTuitionCredits IsNot Nothing Then
 For Each item As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
			visitor.Visit(item)
 Next
End If
		If entity.tblInvoiceSet IsNot Nothing Then visitor.Visit(entity.tblInvoiceSet)
		If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
	End Sub

End Class
End Namespace

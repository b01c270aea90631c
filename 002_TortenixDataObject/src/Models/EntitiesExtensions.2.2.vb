' Visits the ledger code and then the parent tblPayslipLine of a tblPayslipSubLine, skipping
' either when it is Nothing. That line in turn lists its sub-lines.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPayslipSubLine(entity As tblPayslipSubLine, ByVal visitor As EntitiesIterator)
		If entity.tblLedgerCode IsNot Nothing Then visitor.Visit(entity.tblLedgerCode)
		If entity.tblPayslipLine IsNot Nothing Then visitor.Visit(entity.tblPayslipLine)
	End Sub

End Class
End Namespace

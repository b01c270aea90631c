' Hands each tblProvision of a tblProvisionPeriod to the EntitiesIterator, then its
' tblProvisionType, skipping a Nothing collection or reference.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblProvisionPeriod(entity As tblProvisionPeriod, ByVal visitor As EntitiesIterator)
		If entity.tblProvisions IsNot Nothing Then
 For Each item As tblProvision In entity.tblProvisions
			visitor.Visit(item)
 Next
End If
		If entity.tblProvisionType IsNot Nothing Then visitor.Visit(entity.tblProvisionType)
	End Sub

End Class
End Namespace

' Passes a tblProspectu's activity, billing type, online tuition lines, provision type, four
' activity rates, contact and teacher to the EntitiesIterator, skipping unset links.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblProspectu(entity As tblProspectu, ByVal visitor As EntitiesIterator)
		If entity.tblActivity IsNot Nothing Then visitor.Visit(entity.tblActivity)
		If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
		If entity.tblOnlineTuitionLines IsNot Nothing Then
 For Each item As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
			visitor.Visit(item)
 Next
End If
		' The provision type lists this record in its tblProspectus collection.
		If entity.tblProvisionType IsNot Nothing Then visitor.Visit(entity.tblProvisionType)
		' The four rate links are separate properties, visited in order 1 to 4. A rate held in
		' more than one slot is visited once per slot.
		If entity.tblActivityRateByActivityRate1 IsNot Nothing Then visitor.Visit(entity.tblActivityRateByActivityRate1)
		If entity.tblActivityRateByActivityRate2 IsNot Nothing Then visitor.Visit(entity.tblActivityRateByActivityRate2)
		If entity.tblActivityRateByActivityRate3 IsNot Nothing Then visitor.Visit(entity.tblActivityRateByActivityRate3)
		If entity.tblActivityRateByActivityRate4 IsNot Nothing Then visitor.Visit(entity.tblActivityRateByActivityRate4)
		If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
		If entity.tblTeacher IsNot Nothing Then visitor.Visit(entity.tblTeacher)
	End Sub

End Class
End Namespace

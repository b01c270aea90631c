' Visits a tblProvision's activity plan, period and venue room, then each pupil provision and each
' schedule, skipping links that are Nothing.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblProvision(entity As tblProvision, ByVal visitor As EntitiesIterator)
		If entity.tblActivityPlan IsNot Nothing Then visitor.Visit(entity.tblActivityPlan)
		If entity.tblProvisionPeriod IsNot Nothing Then visitor.Visit(entity.tblProvisionPeriod)
		If entity.tblVenueRoom IsNot Nothing Then visitor.Visit(entity.tblVenueRoom)
		' Each pupil provision in turn names this provision as its tblProvision, so the link can
		' be walked both ways.
		If entity.tblPupilProvisions IsNot Nothing Then
 For Each item As tblPupilProvision In entity.tblPupilProvisions
			visitor.Visit(item)
 Next
End If
		If entity.tblSchedules IsNot Nothing Then
 For Each item As tblSchedule In entity.tblSchedules
			visitor.Visit(item)
 Next
End If
	End Sub

End Class
End Namespace

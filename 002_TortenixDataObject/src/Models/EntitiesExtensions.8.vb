' Walks the seven collections hanging off a tblProvisionType and passes each item to the
' EntitiesIterator in this order: activity plans, billing types, calendar exclude dates,
' prospectus rows, provision periods, schools and portal parameters.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblProvisionType(entity As tblProvisionType, ByVal visitor As EntitiesIterator)
		' Each collection is checked for Nothing on its own, so an unloaded one is skipped while
		' later ones are still walked. Elements themselves are not checked.
		If entity.tblActivityPlans IsNot Nothing Then
 For Each item As tblActivityPlan In entity.tblActivityPlans
			visitor.Visit(item)
 Next
End If
		If entity.tblBillingTypes IsNot Nothing Then
 For Each item As tblBillingType In entity.tblBillingTypes
			visitor.Visit(item)
 Next
End If
		If entity.tblCalendarExcludeDates IsNot Nothing Then
 For Each item As tblCalendarExcludeDate In entity.tblCalendarExcludeDates
			visitor.Visit(item)
 Next
End If
		If entity.tblProspectus IsNot Nothing Then
 For Each item As tblProspectu In entity.tblProspectus
			visitor.Visit(item)
 Next
End If
		If entity.tblProvisionPeriods IsNot Nothing Then
 For Each item As tblProvisionPeriod In entity.tblProvisionPeriods
			visitor.Visit(item)
 Next
End If
		If entity.tblSchools IsNot Nothing Then
 For Each item As tblSchool In entity.tblSchools
			visitor.Visit(item)
 Next
End If
		If entity.tblParameterPortals IsNot Nothing Then
 For Each item As tblParameterPortal In entity.tblParameterPortals
			visitor.Visit(item)
 Next
End If
	End Sub

End Class
End Namespace

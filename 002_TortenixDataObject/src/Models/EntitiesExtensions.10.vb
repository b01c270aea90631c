' Walks one tblPupil record's related rows and hands each to the EntitiesIterator, one Visit call
' per linked record. Single references are passed directly when set. Collections are stepped
' through item by item after a Nothing check, so an unloaded navigation is skipped rather than
' failing. The order of the If blocks sets the order in which the visitor receives rows, and the
' method keeps no state of its own between calls.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	''' <summary>
	''' The entity argument is read without a check, so passing Nothing raises a
	''' NullReferenceException at the first property read.
	''' </summary>
	Public Shared Sub TraversetblPupil(entity As tblPupil, ByVal visitor As EntitiesIterator)
		' Only the collection is tested. An empty collection yields no calls, and an element that
		' is itself Nothing still reaches Visit, because items are not checked.
		If entity.tblActivityRateRuleResults IsNot Nothing Then
 For Each item As tblActivityRateRuleResult In entity.tblActivityRateRuleResults
			visitor.Visit(item)
 Next
End If
		If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
		If entity.tblEthnicGroup IsNot Nothing Then visitor.Visit(entity.tblEthnicGroup)
		If entity.tblEventDelegates IsNot Nothing Then
 For Each item As tblEventDelegate In entity.tblEventDelegates
			visitor.Visit(item)
 Next
End If
		If entity.tblExams IsNot Nothing Then
 For Each item As tblExam In entity.tblExams
			visitor.Visit(item)
 Next
End If
		If entity.tblFunding IsNot Nothing Then visitor.Visit(entity.tblFunding)
		If entity.tblGroupMembers IsNot Nothing Then
 For Each item As tblGroupMember In entity.tblGroupMembers
			visitor.Visit(item)
 Next
End If
		If entity.tblGroupWaitingLists IsNot Nothing Then
 For Each item As tblGroupWaitingList In entity.tblGroupWaitingLists
			visitor.Visit(item)
 Next
End If
		If entity.tblOnlineTuitionLines IsNot Nothing Then
 For Each item As tblOnlineTuitionLine In entity.tblOnlineTuitionLines
			visitor.Visit(item)
 Next
End If
		' The two parent links are separate properties, so a parent object held in both is visited
		' twice, once from each.
		If entity.tblParentByParent1ContactID IsNot Nothing Then visitor.Visit(entity.tblParentByParent1ContactID)
		If entity.tblParentByParent2ContactID IsNot Nothing Then visitor.Visit(entity.tblParentByParent2ContactID)
		If entity.tblRelationshipTypeByParent1RelationshipType IsNot Nothing Then visitor.Visit(entity.tblRelationshipTypeByParent1RelationshipType)
		If entity.tblRelationshipTypeByParent2RelationshipType IsNot Nothing Then visitor.Visit(entity.tblRelationshipTypeByParent2RelationshipType)
		If entity.tblPupilApplications IsNot Nothing Then
 For Each item As tblPupilApplication In entity.tblPupilApplications
			visitor.Visit(item)
 Next
End If
		' Each tblPupilPath reached here points back to this tblPupil in TraversetblPupilPath, so
		' the link can be walked from either side.
		If entity.tblPupilPaths IsNot Nothing Then
 For Each item As tblPupilPath In entity.tblPupilPaths
			visitor.Visit(item)
 Next
End If
		If entity.tblPupilSchools IsNot Nothing Then
 For Each item As tblPupilSchool In entity.tblPupilSchools
			visitor.Visit(item)
 Next
End If
		If entity.tblPupilTuitions IsNot Nothing Then
 For Each item As tblPupilTuition In entity.tblPupilTuitions
			visitor.Visit(item)
 Next
End If
		If entity.tblPupilTuitionCredits IsNot Nothing Then
 For Each item As tblPupilTuitionCredit In entity.tblPupilTuitionCredits
			visitor.Visit(item)
 Next
End If
		If entity.tblPupilWaitingLists IsNot Nothing Then
 For Each item As tblPupilWaitingList In entity.tblPupilWaitingLists
			visitor.Visit(item)
 Next
End If
		If entity.tblResourceApplications IsNot Nothing Then
 For Each item As tblResourceApplication In entity.tblResourceApplications
			visitor.Visit(item)
 Next
End If
		If entity.tblResourceHireLoans IsNot Nothing Then
 For Each item As tblResourceHireLoan In entity.tblResourceHireLoans
			visitor.Visit(item)
 Next
End If
		If entity.tblSubscriptionApplications IsNot Nothing Then
 For Each item As tblSubscriptionApplication In entity.tblSubscriptionApplications
			visitor.Visit(item)
 Next
End If
		If entity.tblSubscriptionMembers IsNot Nothing Then
 For Each item As tblSubscriptionMember In entity.tblSubscriptionMembers
			visitor.Visit(item)
 Next
End If
		If entity.tblDLInvoiceLines IsNot Nothing Then
 For Each item As tblDLInvoiceLine In entity.tblDLInvoiceLines
			visitor.Visit(item)
 Next
End If
	End Sub

End Class
End Namespace

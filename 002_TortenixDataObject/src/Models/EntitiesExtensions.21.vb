' Hands every single-valued link of a tblPupilWaitingList to the EntitiesIterator in statement
' order, from activity and rate through to the online application line. Links that are Nothing are
' skipped, and no collections are walked.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	''' <summary>
	''' The entity is dereferenced without a check, so a Nothing argument throws before any visit.
	''' </summary>
	Public Shared Sub TraversetblPupilWaitingList(entity As tblPupilWaitingList, ByVal visitor As EntitiesIterator)
		If entity.tblActivity IsNot Nothing Then visitor.Visit(entity.tblActivity)
		If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
		If entity.tblAssessment IsNot Nothing Then visitor.Visit(entity.tblAssessment)
		If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
		If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
		' A waiting-list row reaches both its tuition and its pupil, and each of those lists
		' waiting lists in turn.
		If entity.tblPupilTuition IsNot Nothing Then visitor.Visit(entity.tblPupilTuition)
		If entity.tblResourceGroup IsNot Nothing Then visitor.Visit(entity.tblResourceGroup)
		If entity.tblSubsidy IsNot Nothing Then visitor.Visit(entity.tblSubsidy)
		If entity.tblTeacher IsNot Nothing Then visitor.Visit(entity.tblTeacher)
		If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
		If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
		If entity.tblRemission IsNot Nothing Then visitor.Visit(entity.tblRemission)
		If entity.tblSubject IsNot Nothing Then visitor.Visit(entity.tblSubject)
		If entity.tblOnlineApplicationLine IsNot Nothing Then visitor.Visit(entity.tblOnlineApplicationLine)
	End Sub

End Class
End Namespace

' Walks a tblPupilTuition's links for the EntitiesIterator. Single references such as billing
' type, coach route and debtor are visited when set. The diary pupil, application, course tuition,
' detail, waiting list and billing period collections are stepped through item by item. Visit
' order follows the statements.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	''' <summary>
	''' entity is read without a Nothing check, so a Nothing argument throws a
	''' NullReferenceException immediately.
	''' </summary>
	Public Shared Sub TraversetblPupilTuition(entity As tblPupilTuition, ByVal visitor As EntitiesIterator)
		If entity.tblBillingType IsNot Nothing Then visitor.Visit(entity.tblBillingType)
		If entity.tblCoachRoute IsNot Nothing Then visitor.Visit(entity.tblCoachRoute)
		If entity.tblCoachRouteStop IsNot Nothing Then visitor.Visit(entity.tblCoachRouteStop)
		If entity.tblDiaryPupils IsNot Nothing Then
 For Each item As tblDiaryPupil In entity.tblDiaryPupils
			visitor.Visit(item)
 Next
End If
		If entity.tblLeaveReason IsNot Nothing Then visitor.Visit(entity.tblLeaveReason)
		If entity.tblOnlineTuitionLine IsNot Nothing Then visitor.Visit(entity.tblOnlineTuitionLine)
		' Applications reached here refer back to this tuition through their own tblPupilTuition
		' link, so the same pair can be met from either side.
		If entity.tblPupilApplications IsNot Nothing Then
 For Each item As tblPupilApplication In entity.tblPupilApplications
			visitor.Visit(item)
 Next
End If
		If entity.tblPupilCourseTuitions IsNot Nothing Then
 For Each item As tblPupilCourseTuition In entity.tblPupilCourseTuitions
			visitor.Visit(item)
 Next
End If
		If entity.tblResourceHireLoan IsNot Nothing Then visitor.Visit(entity.tblResourceHireLoan)
		If entity.tblSubsidy IsNot Nothing Then visitor.Visit(entity.tblSubsidy)
		If entity.tblPupilTuitionDetails IsNot Nothing Then
 For Each item As tblPupilTuitionDetail In entity.tblPupilTuitionDetails
			visitor.Visit(item)
 Next
End If
		If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
		If entity.tblPupilWaitingLists IsNot Nothing Then
 For Each item As tblPupilWaitingList In entity.tblPupilWaitingLists
			visitor.Visit(item)
 Next
End If
		If entity.tblPupilBillingPeriods IsNot Nothing Then
 For Each item As tblPupilBillingPeriod In entity.tblPupilBillingPeriods
			visitor.Visit(item)
 Next
End If
		' The owning tblPupil is visited after every collection has been walked.
		If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
		If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
		If entity.tblRemission IsNot Nothing Then visitor.Visit(entity.tblRemission)
	End Sub

End Class
End Namespace

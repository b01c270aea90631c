' Passes each row a tblPupilApplication refers to, all of them single references, to the
' EntitiesIterator, skipping any reference that is Nothing.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	''' <summary>
	''' Visit order is fixed by the statements below, and entity must not be Nothing because its
	''' properties are read without a check.
	''' </summary>
	Public Shared Sub TraversetblPupilApplication(entity As tblPupilApplication, ByVal visitor As EntitiesIterator)
		If entity.tblActivityPlan IsNot Nothing Then visitor.Visit(entity.tblActivityPlan)
		If entity.tblAssessment IsNot Nothing Then visitor.Visit(entity.tblAssessment)
		If entity.tblCoachRoute IsNot Nothing Then visitor.Visit(entity.tblCoachRoute)
		If entity.tblCoachRouteStop IsNot Nothing Then visitor.Visit(entity.tblCoachRouteStop)
		If entity.tblDLInvoice IsNot Nothing Then visitor.Visit(entity.tblDLInvoice)
		If entity.tblPayslip IsNot Nothing Then visitor.Visit(entity.tblPayslip)
		If entity.tblPupilTuition IsNot Nothing Then visitor.Visit(entity.tblPupilTuition)
		If entity.tblResourceGroup IsNot Nothing Then visitor.Visit(entity.tblResourceGroup)
		If entity.tblSubsidy IsNot Nothing Then visitor.Visit(entity.tblSubsidy)
		If entity.tblActivityRate IsNot Nothing Then visitor.Visit(entity.tblActivityRate)
		If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
		If entity.tblTeacher IsNot Nothing Then visitor.Visit(entity.tblTeacher)
		' This tblPupil is the owner whose TraversetblPupil lists this application among its
		' tblPupilApplications.
		If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
		If entity.tblDebtor IsNot Nothing Then visitor.Visit(entity.tblDebtor)
		' The two remission references are kept apart, so one tblRemission object held in both is
		' visited twice.
		If entity.tblRemissionByPayerTuitionRemission IsNot Nothing Then visitor.Visit(entity.tblRemissionByPayerTuitionRemission)
		If entity.tblRemissionByTuitionRemission IsNot Nothing Then visitor.Visit(entity.tblRemissionByTuitionRemission)
		If entity.tblSubject IsNot Nothing Then visitor.Visit(entity.tblSubject)
	End Sub

End Class
End Namespace

' Passes a tblPupilProvision's assessment, provision, tuition detail and report levels to the
' EntitiesIterator, then its contact, teacher and subject. The calls follow that order and skip
' links that are Nothing.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPupilProvision(entity As tblPupilProvision, ByVal visitor As EntitiesIterator)
		If entity.tblAssessment IsNot Nothing Then visitor.Visit(entity.tblAssessment)
		If entity.tblProvision IsNot Nothing Then visitor.Visit(entity.tblProvision)
		If entity.tblPupilTuitionDetail IsNot Nothing Then visitor.Visit(entity.tblPupilTuitionDetail)
		' Each report level is visited separately. Only the collection is checked for Nothing, not
		' its elements.
		If entity.tblReportPupilProvisionLevels IsNot Nothing Then
 For Each item As tblReportPupilProvisionLevel In entity.tblReportPupilProvisionLevels
			visitor.Visit(item)
 Next
End If
		If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
		If entity.tblTeacher IsNot Nothing Then visitor.Visit(entity.tblTeacher)
		If entity.tblSubject IsNot Nothing Then visitor.Visit(entity.tblSubject)
	End Sub

End Class
End Namespace

' Visits the single tblPupilTuition a tblPupilCourseTuition belongs to, or makes no call when that
' link is not set.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPupilCourseTuition(entity As tblPupilCourseTuition, ByVal visitor As EntitiesIterator)
		If entity.tblPupilTuition IsNot Nothing Then visitor.Visit(entity.tblPupilTuition)
	End Sub

End Class
End Namespace

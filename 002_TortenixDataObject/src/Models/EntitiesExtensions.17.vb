' Visits the tblSchool and then the tblPupil linked to a tblPupilSchool, skipping either one when
' it is Nothing.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPupilSchool(entity As tblPupilSchool, ByVal visitor As EntitiesIterator)
		If entity.tblSchool IsNot Nothing Then visitor.Visit(entity.tblSchool)
		If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
	End Sub

End Class
End Namespace

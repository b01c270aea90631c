' Hands the venue, the tuition detail and the register key linked to a tblPupilAttendance to the
' EntitiesIterator, in that order, skipping any that are Nothing.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPupilAttendance(entity As tblPupilAttendance, ByVal visitor As EntitiesIterator)
		If entity.tblDiaryVenue IsNot Nothing Then visitor.Visit(entity.tblDiaryVenue)
		If entity.tblPupilTuitionDetail IsNot Nothing Then visitor.Visit(entity.tblPupilTuitionDetail)
		If entity.tblRegisterKey IsNot Nothing Then visitor.Visit(entity.tblRegisterKey)
	End Sub

End Class
End Namespace

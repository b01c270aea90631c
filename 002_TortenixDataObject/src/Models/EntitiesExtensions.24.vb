' Hands every diary pupil and then every attendance under a tblRegisterKey to the
' EntitiesIterator. A Nothing or empty collection contributes no calls.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblRegisterKey(entity As tblRegisterKey, ByVal visitor As EntitiesIterator)
		If entity.tblDiaryPupils IsNot Nothing Then
 For Each item As tblDiaryPupil In entity.tblDiaryPupils
			visitor.Visit(item)
 Next
End If
		If entity.tblPupilAttendances IsNot Nothing Then
 For Each item As tblPupilAttendance In entity.tblPupilAttendances
			visitor.Visit(item)
 Next
End If
	End Sub

End Class
End Namespace

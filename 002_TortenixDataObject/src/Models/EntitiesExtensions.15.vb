' Hands a tblPupilPath's diary pupils, leave reason, hire loan and owning pupil to the
' EntitiesIterator, skipping unset links.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPupilPath(entity As tblPupilPath, ByVal visitor As EntitiesIterator)
		' Diary pupils are visited one by one, and an empty collection adds no calls.
		If entity.tblDiaryPupils IsNot Nothing Then
 For Each item As tblDiaryPupil In entity.tblDiaryPupils
			visitor.Visit(item)
 Next
End If
		If entity.tblLeaveReason IsNot Nothing Then visitor.Visit(entity.tblLeaveReason)
		If entity.tblResourceHireLoan IsNot Nothing Then visitor.Visit(entity.tblResourceHireLoan)
		If entity.tblPupil IsNot Nothing Then visitor.Visit(entity.tblPupil)
	End Sub

End Class
End Namespace

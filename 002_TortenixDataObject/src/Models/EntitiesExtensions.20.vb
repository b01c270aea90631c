' Passes a tblPupilTuitionDetail's activity plan, each attendance, each provision and its parent
' tuition to the EntitiesIterator, skipping unset links.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPupilTuitionDetail(entity As tblPupilTuitionDetail, ByVal visitor As EntitiesIterator)
		If entity.tblActivityPlan IsNot Nothing Then visitor.Visit(entity.tblActivityPlan)
		If entity.tblPupilAttendances IsNot Nothing Then
 For Each item As tblPupilAttendance In entity.tblPupilAttendances
			visitor.Visit(item)
 Next
End If
		If entity.tblPupilProvisions IsNot Nothing Then
 For Each item As tblPupilProvision In entity.tblPupilProvisions
			visitor.Visit(item)
 Next
End If
		' The parent tblPupilTuition is visited last, after both collections have been walked.
		If entity.tblPupilTuition IsNot Nothing Then visitor.Visit(entity.tblPupilTuition)
	End Sub

End Class
End Namespace

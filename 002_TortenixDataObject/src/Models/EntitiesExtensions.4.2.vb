' Hands each tblProduct in a tblProductGroup to the EntitiesIterator. A Nothing or empty
' tblProducts produces no calls.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblProductGroup(entity As tblProductGroup, ByVal visitor As EntitiesIterator)
		If entity.tblProducts IsNot Nothing Then
 For Each item As tblProduct In entity.tblProducts
			visitor.Visit(item)
 Next
End If
	End Sub

End Class
End Namespace

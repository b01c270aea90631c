' Visits the tblContact and then the tblUser linked to a tblPublishError, skipping either when it
' is Nothing.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Manager.DataObject

Namespace Models
Partial Public Class EntitiesExtensions

	Public Shared Sub TraversetblPublishError(entity As tblPublishError, ByVal visitor As EntitiesIterator)
		If entity.tblContact IsNot Nothing Then visitor.Visit(entity.tblContact)
		If entity.tblUser IsNot Nothing Then visitor.Visit(entity.tblUser)
	End Sub

End Class
End Namespace

' A serializable list model on ListBaseModel holding a teacher ID and a name, with both name parts
' defaulting to empty strings.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectAssociatedTeachersByTuitionApplicantModel : Inherits ListBaseModel

	#Region "Properties" ' ------------------------------------------------------------------------'
	<DataMember>
	Public Property TeacherID As Guid = Guid.NewGuid

	<DataMember>
	Public Property FirstName As String = ""

	<DataMember>
	Public Property LastName As String = ""
	#End Region ' Properties '--------------------------------------------------------------------'

End Class

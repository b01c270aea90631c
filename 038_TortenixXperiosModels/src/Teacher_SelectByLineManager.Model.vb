' Holds one teacher row: a Guid ID that defaults to a fresh value, first and last names, and
' optional start and finish dates that stay Nothing when unset.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Teacher_SelectByLineManagerModel
	Inherits ListBaseModel

#Region "Public Properties"

	<DataMember>
	Public Property TeacherID As Guid = Guid.NewGuid()
	<DataMember>
	Public Property DateStarted As Date? = Nothing
	<DataMember>
	Public Property DateFinished As Date? = Nothing
	<DataMember>
	Public Property FirstName As String = ""
	<DataMember>
	Public Property LastName As String = ""

#End Region
End Class

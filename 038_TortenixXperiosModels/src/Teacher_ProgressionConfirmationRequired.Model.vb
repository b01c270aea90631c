' Holds one row per activity: its Guid, service type category, teacher and contact names,
' description, plan type and duration, plus two school-year integers that both default to zero,
' SchoolYearTo and the pupils' minimum PupilSchoolYear.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Teacher_ProgressionConfirmationRequiredModel
	Inherits ListBaseModel

#Region "Public Properties"

	<DataMember>
	Public Property ActivityID As Guid = Guid.NewGuid
	<DataMember>
	Public Property ServiceTypeCategory As Byte = 0
	<DataMember>
	Public Property FirstName As String = ""
	<DataMember>
	Public Property LastName As String = ""
	<DataMember>
	Public Property ActivityDsc As String = ""
	<DataMember>
	Public Property ActivityPlanType As String = ""
	<DataMember>
	Public Property Duration As Integer = 0
	<DataMember>
	Public Property ContactName As String = ""
	<DataMember>
	Public Property SchoolYearTo As Integer = 0

	''' <summary>
	''' Pupils minimum school year.
	''' </summary>
	<DataMember>
	Public Property PupilSchoolYear As Integer = 0

#End Region

End Class

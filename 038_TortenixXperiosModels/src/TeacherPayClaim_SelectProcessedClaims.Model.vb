' Pairs a teacher's contact and payroll identifiers with pay and travel totals, both of which
' default to zero.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherPayClaim_SelectProcessedClaimsModel
	Inherits ListBaseModel

#Region "Public Properties"
	''' <summary>
	''' Each new instance gets its own random Guid, so an unassigned ID is not Guid.Empty.
	''' </summary>
	<DataMember>
	Public Property TeacherID As Guid = Guid.NewGuid
	<DataMember>
	Public Property FirstName As String = ""
	<DataMember>
	Public Property LastName As String = ""
	<DataMember>
	Public Property Mobile1 As String = ""
	<DataMember>
	Public Property WorkEmail As String = ""
	<DataMember>
	Public Property PayReference As String = ""
	<DataMember>
	Public Property NINumber As String = ""
	<DataMember>
	Public Property PayAmount As Decimal = 0.0
	<DataMember>
	Public Property TravelAmount As Decimal = 0.0

#End Region
End Class

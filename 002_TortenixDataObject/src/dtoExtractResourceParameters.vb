' Holds the resource-extract filters as a serializable data contract, and each nullable member can
' be left as Nothing when no value is supplied.
Imports System.Runtime.Serialization

<DataContract> Public Class dtoExtractResourceParameters

#Region "Properties"
	<DataMember> Public Property ResourceCategory As Guid?
	<DataMember> Public Property ResourceGroup As Guid?
	<DataMember> Public Property ResourceType As Guid?
	<DataMember> Public Property HireLoanType As String
	<DataMember> Public Property SpecificVenueOrTeacher As Guid?
	<DataMember> Public Property HireFromDate As Date?
	<DataMember> Public Property HireToDate As Date?
	''' <summary>
	''' Unlike the other filters, this is a plain Boolean, so it always serializes a value and
	''' defaults to False.
	''' </summary>
	<DataMember> Public Property Repair As Boolean
	<DataMember> Public Property RepairFromDate As Date?
	<DataMember> Public Property RepairToDate As Date?
#End Region

End Class

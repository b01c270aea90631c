' Carries one audition's availability details as a list item. Each property is marked DataMember
' and starts from a default, so an instance is fully populated before any value is assigned.
Imports System.Runtime.Serialization

Public Class Audition_SelectOnLineAvailabilityModel
	Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Properties "

	<DataMember()>
	Public Property Audition As System.Guid = Guid.NewGuid

	<DataMember()>
	Public Property AuditionDsc As System.String = ""

	<DataMember()>
	Public Property Cost As System.Decimal = 0

	<DataMember()>
	Public Property FullDsc As System.String = ""

	''' <summary>
	''' Byte limits both ages to 0 through 255.
	''' </summary>
	<DataMember()>
	Public Property AgeFrom As System.Byte = 0

	<DataMember()>
	Public Property AgeTo As System.Byte = 0

	''' <summary>
	''' Both dates default to the moment of construction, so an unassigned range spans almost no
	''' time.
	''' </summary>
	<DataMember()>
	Public Property StartDate As System.DateTime = System.DateTime.Now

	<DataMember()>
	Public Property EndDate As System.DateTime = System.DateTime.Now

	<DataMember()>
	Public Property AuditionCode As System.String = ""

	''' <summary>
	''' Nothing means no level or section applies, whereas ServiceType uses Guid.Empty as its unset
	''' value.
	''' </summary>
	<DataMember()>
	Public Property ActivityLevel As System.Guid? = Nothing

	<DataMember()>
	Public Property ActivitySection As System.Guid? = Nothing

	<DataMember()>
	Public Property ServiceType As System.Guid = Guid.Empty

	<DataMember()>
	Public Property Audience As System.String = ""

	<DataMember()>
	Public Property MinimumRequirements As System.String = ""

#End Region
End Class

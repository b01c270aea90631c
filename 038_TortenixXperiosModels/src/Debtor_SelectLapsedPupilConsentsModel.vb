''' <summary>
''' Holds a pupil identifier, an integer mode and names as serializable members. PupilID starts as a
''' newly generated Guid on each construction rather than Guid.Empty.
''' </summary>
Public Class Debtor_SelectLapsedPupilConsentsModel
	Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Properties"

	<System.Runtime.Serialization.DataMember()> _
	Public Property PupilID As Guid = Guid.NewGuid

	<System.Runtime.Serialization.DataMember()> _
	Public Property Mode As Integer = 0

	<System.Runtime.Serialization.DataMember()> _
	Public Property FirstName As String = ""

	<System.Runtime.Serialization.DataMember()> _
	Public Property LastName As String = ""

#End Region

End Class

' Holds one serializable integer Result, zero until assigned, on the shared list base model.
Imports System.Runtime.Serialization

Public Class Booking_CheckForDuplicateApplicationModel
	Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Properties "

	<DataMember()>
	Public Property Result As System.Int32 = 0

#End Region

End Class

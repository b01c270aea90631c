' Holds a nullable Guid Result, Nothing until assigned, plus a Status string starting empty.
Imports System.Runtime.Serialization

Public Class Configuration_CheckSecurityProtocolsModel
	Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Properties "

	<DataMember()>
	Public Property Result As System.Guid? = Nothing

	<DataMember()>
	Public Property Status As System.String = ""

#End Region

End Class

' Reports one serializable integer count, LinesUpdated, starting at zero.
Imports System.Runtime.Serialization

Public Class Configuration_CleanseDatabaseModel
	Inherits Tortenix.Xperios.Core.ListBaseModel

#Region " Properties "

	<DataMember()>
	Public Property LinesUpdated As Integer = 0

#End Region

End Class

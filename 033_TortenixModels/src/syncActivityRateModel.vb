' Carries an activity rate as properties marked with DataMemberAttribute for data-contract
' serialization. Unlike the row models, it implements no interface and exposes no ID property.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncActivityRateModel
	Inherits BaseModel

#Region "Properties"

	<DataMemberAttribute()> _
	Public Property ActivityRate As Guid

	<DataMemberAttribute()> _
	Public Property ActivityRateDsc As String

	<DataMemberAttribute()> _
	Public Property ActivityRateType As String

	<DataMemberAttribute()> _
	Public Property ActivityRateChargeBasis As String

	''' <summary>
	''' A plain serialized flag, not bound to any interface member.
	''' </summary>
	<DataMemberAttribute()> _
	Public Property Archive As Boolean

#End Region

End Class

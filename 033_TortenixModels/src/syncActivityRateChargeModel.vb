' Carries an activity rate charge as four properties, each marked with DataMemberAttribute for
' data-contract serialization; no interface or ID property is implemented.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncActivityRateChargeModel
	Inherits BaseModel

#Region "Properties"
	<DataMemberAttribute()> _
	Public Property ActivityRateCharge As Guid

	<DataMemberAttribute()> _
	Public Property ActivityRate As Guid

	<DataMemberAttribute()> _
	Public Property AcademicYear As Guid

	<DataMemberAttribute()> _
	Public Property Charge As Decimal

#End Region

End Class

' Carries an assessment as properties marked with DataMemberAttribute for data-contract
' serialization. It implements no interface, so no ID property exists and the key is read from
' Assessment.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncAssessmentModel
	Inherits BaseModel

#Region "Properties"

	<DataMemberAttribute()> _
	Public Property Assessment As Guid

	<DataMemberAttribute()> _
	Public Property AssessmentCode As String

	<DataMemberAttribute()> _
	Public Property Position As Integer

	<DataMemberAttribute()> _
	Public Property AssessmentValue As Integer

	<DataMemberAttribute()> _
	Public Property NQEQUIV As Integer

	''' <summary>
	''' A plain serialized Boolean, not tied to an interface member.
	''' </summary>
	<DataMemberAttribute()> _
	Public Property Archive As Boolean

#End Region

End Class

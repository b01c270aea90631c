' Carries an activity section as properties marked with DataMemberAttribute for data-contract
' serialization. It implements no interface, so its key stays in ActivitySection.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncActivitySectionModel
	Inherits BaseModel

#Region "Properties"

	<DataMemberAttribute()> _
	Public Property ActivitySection As Guid

	<DataMemberAttribute()> _
	Public Property ActivitySectionDsc As String

	<DataMemberAttribute()> _
	Public Property ActivitySectionNarrative As String

	''' <summary>
	''' Only the Boolean is serialized; no image content travels with this class.
	''' </summary>
	<DataMemberAttribute()> _
	Public Property ImageExists As Boolean

	<DataMemberAttribute()> _
	Public Property Archive As Boolean

#End Region

End Class

' Carries an area's key, description and archive flag, each marked with DataMemberAttribute for
' data-contract serialization.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncAreaModel
	Inherits BaseModel

#Region "Properties"

	<DataMemberAttribute()> _
	Public Property Area As Guid

	<DataMemberAttribute()> _
	Public Property AreaDsc As String

	<DataMemberAttribute()> _
	Public Property Archive As Boolean

#End Region

End Class

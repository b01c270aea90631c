' A serializable list model on ListBaseModel pairing a description string, empty by default, with
' a nullable count that starts as Nothing rather than zero.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectAttendanceBreakdownByActivityPlanYearModel : Inherits ListBaseModel

	#Region "Properties" ' ------------------------------------------------------------------------'
	<DataMember>
	Public Property RegisterKeyDsc As String = ""

	<DataMember>
	Public Property PupilCount As Nullable(Of Integer)
	#End Region ' Properties '--------------------------------------------------------------------'

End Class

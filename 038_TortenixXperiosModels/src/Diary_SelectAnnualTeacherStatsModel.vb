' A serializable list model on ListBaseModel carrying two text fields and three counts. Both
' strings default to Nothing, and the nullable counts have no initializer, so all five start as
' Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Diary_SelectAnnualTeacherStatsModel : Inherits ListBaseModel

	#Region "Properties" ' ------------------------------------------------------------------------'
	<DataMember>
	Public Property Location As String = Nothing

	<DataMember>
	Public Property Lesson As String = Nothing

	<DataMember>
	Public Property SessionTotal As Nullable(Of Integer)

	<DataMember>
	Public Property DiarisedTotal As Nullable(Of Integer)

	<DataMember>
	Public Property Confirmed As Nullable(Of Integer)
	#End Region ' Properties '--------------------------------------------------------------------'

End Class

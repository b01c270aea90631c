' Holds an updated-row count as a single list item, zero unless assigned.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherPayClaim_SetPayProcessedModel
	Inherits ListBaseModel

#Region "Public Properties"
	<DataMember>
	Public Property RowsUpdated As Integer = 0
#End Region
End Class

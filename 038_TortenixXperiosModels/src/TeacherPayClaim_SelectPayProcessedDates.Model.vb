' Wraps a single nullable date per list row, left Nothing until a value is supplied.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherPayClaim_SelectPayProcessedDatesModel
	Inherits ListBaseModel

#Region "Public Properties"
	<DataMember>
	Public Property PayClaimProcessed As Date? = Nothing
#End Region
End Class

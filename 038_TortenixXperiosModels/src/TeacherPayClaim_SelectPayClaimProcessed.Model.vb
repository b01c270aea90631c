' Holds one processed pay-claim line with non-nullable amounts that default to zero. StartDateTime
' defaults to the local time at construction, and BackPay here is a Boolean, unlike the Integer in
' the unprocessed claim model.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherPayClaim_SelectPayClaimProcessedModel
	Inherits ListBaseModel

#Region "Public Properties"
	<DataMember>
	Public Property SourceTypeDsc As String = ""
	<DataMember>
	Public Property StartDateTime As Date = Now
	<DataMember>
	Public Property Subject As String = ""
	<DataMember>
	Public Property Duration As Integer = 0
	<DataMember>
	Public Property PayAmount As Decimal = 0.0
	<DataMember>
	Public Property BackPay As Boolean = False
	<DataMember>
	Public Property TravelDistance As Single = 0
	<DataMember>
	Public Property TravelAmount As Decimal = 0.0
	<DataMember>
	Public Property LessonIncome As Decimal = 0.0
#End Region
End Class

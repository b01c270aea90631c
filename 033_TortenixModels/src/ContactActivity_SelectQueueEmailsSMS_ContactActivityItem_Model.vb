' Holds one recipient of a queued email or SMS activity: the address, the linked activity Guid and
' a single string of substitution values.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core

Public Class ContactActivity_SelectQueueEmailsSMS_ContactActivityItem_Model
	Inherits BaseModel

#Region "Public Properties"

	<Runtime.Serialization.DataMember()>
	Public Property ContactActivityItem() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property ToAddress() As String

	<Runtime.Serialization.DataMember()>
	Public Property ContactActivity() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property SubstitutionValues() As String

#End Region

#Region "Constructor"

	Public Sub New()

		' Each instance gets a fresh key of its own, while the activity link starts as Guid.Empty
		' and is left for the caller to assign.
		_ContactActivityItem = Guid.NewGuid
		_ToAddress = ""
		_ContactActivity = Guid.Empty
		_SubstitutionValues = ""


	End Sub

#End Region


End Class

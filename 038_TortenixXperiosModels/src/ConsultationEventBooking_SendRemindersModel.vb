' Holds one flat, serializable row that combines a session start time, a contact's name, email and
' ID, a teacher's name, a center's name, phone and email, an event description and a booking ID.
' Each property carries DataMember, so data contract serialization includes it.
Imports System.Runtime.Serialization

'''<Summary>
''' Created:   23-Oct-2024 17:29:59
''' Model for use with table: ConsultationEventBooking (PXConsultationEventBooking)
''' Procedure name: dbo.[ConsultationEventBooking_SendReminders]
''' Source View: dbo.[vwpxConsultationEventBooking]
'''</Summary>
Public Class ConsultationEventBooking_SendRemindersModel
	Inherits Tortenix.Xperios.Core.ListBaseModel


	#Region "[PXConsultationEventSession]"

	''' <summary>
	''' Nullable, so a row without a start time stays Nothing rather than taking a made-up date.
	''' </summary>
	<DataMember> Public Property StartDateTime As Date? = Nothing

	#End Region


	#Region "[PXContact]"

	''' <summary>
	''' Text fields start as empty strings rather than Nothing, so string members can be called on
	''' an unset value without failing.
	''' </summary>
	<DataMember> Public Property ContactFirstName As System.String = ""
	<DataMember> Public Property ContactLastName As System.String = ""
	<DataMember> Public Property ContactEmail As System.String = ""
	<DataMember> Public Property ContactID As System.Guid = System.Guid.Empty

	#End Region


	#Region "[PXEmployee]"

	<DataMember> Public Property TeacherFirstName As System.String = ""
	<DataMember> Public Property TeacherLastName As System.String = ""

	#End Region


	#Region "[PXCenter]"

	<DataMember> Public Property BusinessName As System.String = ""
	<DataMember> Public Property TelNo As System.String = ""

	#End Region


	#Region "[PXCenterAddress]"

	<DataMember> Public Property EmailAddress As System.String = ""

	#End Region


	#Region "[PXConsultationEvent]"

	<DataMember> Public Property ConsultationEventDsc As System.String = ""

	#End Region


	#Region "[PXConsultationEventBooking]"

	''' <summary>
	''' Starts at Guid.Empty rather than a new Guid, so an unfilled row carries no invented booking
	''' identity.
	''' </summary>
	<DataMember> Public Property ConsultationEventBooking As System.Guid = System.Guid.Empty

	#End Region

End Class

'''<Summary>
''' Created:   23-Oct-2024 18:23:54
''' Model for use with table: ConsultationEventBooking (PXConsultationEventBooking)
''' Procedure name: dbo.[ConsultationEventBooking_DeleteExistingConsultationEventBookings]
''' Source View: dbo.[vwpxConsultationEventBooking]
'''</Summary>
Public Class ConsultationEventBooking_DeleteExistingConsultationEventBookingsModel
	Inherits Tortenix.Xperios.Core.ListBaseModel


	#Region "Properties"

	'''<Summary>
	''' Name of model object: [Deleted]
	''' Db column name: [Deleted]
	''' Type/Length: [INT] (0)
	''' Nullable: False
	''' Default value: 0 ([ ])
	'''</Summary>
	<System.Runtime.Serialization.DataMember> Public Property Deleted As Integer = 0

	#End Region

End Class

Imports System.Runtime.Serialization

'''<Summary>
''' Created:   23-Oct-2024 13:31:58
''' Model for use with table: ConsultationEventBooking (PXConsultationEventBooking)
''' Procedure name: dbo.[ConsultationEventBooking_UpdateReminderSentOnEventBooking]
''' Source View: dbo.[vwpxConsultationEventBooking]
'''</Summary>
Public Class ConsultationEventBooking_UpdateReminderSentOnEventBookingModel
	Inherits Tortenix.Xperios.Core.ListBaseModel


	#Region "Properties"

	'''<Summary>
	''' Name of model object: [LinesUpdated]
	''' Db column name: [LinesUpdated]
	''' Type/Length: [INT] (0)
	''' Nullable: False
	''' Default value: 0 ([ ])
	'''</Summary>
	<DataMember> Public Property LinesUpdated As Integer = 0

	#End Region

End Class

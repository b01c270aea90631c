Imports System.Runtime.Serialization

'''<Summary>
''' Created:   08-Oct-2024 17:07:30
''' Model for use with table: ConsultationEventSession (PXConsultationEventSession)
''' Procedure name: dbo.[ConsultationEventSession_DeleteConsultationEventSessionBookings]
''' Source View: dbo.[vwpxConsultationEventSession]
'''</Summary>
Public Class ConsultationEventSession_DeleteConsultationEventSessionBookingsModel
	Inherits Tortenix.Xperios.Core.ListBaseModel


	#Region "Properties"

	'''<Summary>
	''' Name of model object: [BookingsCount]
	''' Db column name: [BookingsCount]
	''' Type/Length: [INT] (0)
	''' Nullable: False
	''' Default value: 0 ([ ])
	'''</Summary>
	<DataMember> Public Property BookingsCount As Integer = 0

	#End Region

End Class

Imports System.Runtime.Serialization

'''<Summary>
''' Created:   18-Sep-2024 10:29:32
''' Model for use with table: ConsultationEventBooking (PXConsultationEventBooking)
''' Procedure name: dbo.[ConsultationEventBooking_SelectBookerSummary]
''' Source View: dbo.[vwpxConsultationEventBooking]
'''</Summary>
Public Class ConsultationEventBooking_SelectBookerSummaryModel
	Inherits Tortenix.Xperios.Core.ListBaseModel


	#Region "[PXConsultationEventBooking]"

	''' <summary>
	''' Defaults to a new Guid, not Guid.Empty like the other keys, so a model never filled from a
	''' row still carries a non-empty booking id, and a Guid.Empty check cannot tell it from a
	''' loaded one.
	''' </summary>
	<DataMember> Public Property ConsultationEventBooking As System.Guid = System.Guid.NewGuid()
	<DataMember> Public Property ConsultationEventSession As System.Guid = System.Guid.Empty
	<DataMember> Public Property ContactID As System.Guid = System.Guid.Empty
	<DataMember> Public Property TuitionApplicant As System.Guid = System.Guid.Empty
	<DataMember> Public Property SessionNo As Integer = 0
	''' <summary>
	''' Defaults to the local time at construction, so an unfilled model reads as booked just now
	''' rather than unset.
	''' </summary>
	<DataMember> Public Property DateBooked As Date = Date.Now
	<DataMember> Public Property Notes As System.String = ""

	#End Region


	#Region "[PXConsultationEventSession]"

	<DataMember> Public Property DiaryID As System.Guid = System.Guid.Empty
	''' <summary>
	''' Nullable; Nothing means no session start was supplied.
	''' </summary>
	<DataMember> Public Property StartDateTime As Date? = Nothing

	#End Region


	#Region "[PXConsultationEvent]"

	<DataMember> Public Property ActivityPlanDsc As System.String = ""

	#End Region


	#Region "Properties"

	'''<Summary>
	''' Name of model object: [DebtorFirstName]
	''' Db column name: [DebtorFirstName]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: True
	''' Default value:  (null)
	'''</Summary>
	<DataMember> Public Property DebtorFirstName As System.String = Nothing

	'''<Summary>
	''' Name of model object: [DebtorLastName]
	''' Db column name: [DebtorLastName]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: True
	''' Default value:  (null)
	'''</Summary>
	<DataMember> Public Property DebtorLastName As System.String = Nothing

	'''<Summary>
	''' Name of model object: [PupilFirstName]
	''' Db column name: [PupilFirstName]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: False
	''' Default value:  (null)
	'''</Summary>
	<DataMember> Public Property PupilFirstName As System.String = ""

	'''<Summary>
	''' Name of model object: [PupilLastName]
	''' Db column name: [PupilLastName]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: False
	''' Default value:  (null)
	'''</Summary>
	<DataMember> Public Property PupilLastName As System.String = ""

	#End Region

End Class

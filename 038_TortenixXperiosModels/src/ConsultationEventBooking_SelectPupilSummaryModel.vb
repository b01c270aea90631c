Imports System.Runtime.Serialization

'''<Summary>
''' Created:   18-Sep-2024 10:29:32
''' Model for use with table: ConsultationEventBooking (PXConsultationEventBooking)
''' Procedure name: dbo.[ConsultationEventBooking_SelectPupilSummary]
''' Source View: dbo.[vwpxConsultationEventBooking]
'''</Summary>
Public Class ConsultationEventBooking_SelectPupilSummaryModel
	Inherits Tortenix.Xperios.Core.ListBaseModel


	#Region "[PXTuitionApplicant]"

	''' <summary>
	''' Nullable here, while the booker summary uses a non-null Guid. Comparing two Guid? values
	''' with = yields Nothing when either side is Nothing, and an If treats that as False, so rows
	''' without a value never match.
	''' </summary>
	<DataMember> Public Property TuitionApplicant As System.Guid? = Nothing

	#End Region


	#Region "[PXVenue]"

	''' <summary>
	''' Defaults to an empty string, not Nothing, so a missing venue shows as blank.
	''' </summary>
	<DataMember> Public Property VenueName As System.String = ""

	#End Region


	#Region "[PXActivityPlan]"

	<DataMember> Public Property ActivityPlanDsc As System.String = ""

	#End Region


	#Region "Properties"

	'''<Summary>
	''' Name of model object: [DebtorFirstName]
	''' Db column name: [DebtorFirstName]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: True
	''' Default value: (0)
	'''</Summary>
	<DataMember> Public Property DebtorFirstName As System.String = ""

	'''<Summary>
	''' Name of model object: [DebtorLastName]
	''' Db column name: [DebtorLastName]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: True
	''' Default value: (0)
	'''</Summary>
	<DataMember> Public Property DebtorLastName As System.String = ""

	'''<Summary>
	''' Name of model object: [PupilFirstName]
	''' Db column name: [PupilFirstName]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: False
	''' Default value: (0)
	'''</Summary>
	<DataMember> Public Property PupilFirstName As System.String = ""

	'''<Summary>
	''' Name of model object: [PupilLastName]
	''' Db column name: [PupilLastName]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: False
	''' Default value: (0)
	'''</Summary>
	<DataMember> Public Property PupilLastName As System.String = ""

	'''<Summary>
	''' Name of model object: [SEND]
	''' Db column name: [SEND]
	''' Type/Length: [BIT] (1)
	''' Nullable: True
	''' Default value: ((0))
	'''</Summary>
	<DataMember> Public Property SEND As System.Boolean? = Nothing

	'''<Summary>
	''' Name of model object: [DOB]
	''' Db column name: [DOB]
	''' Type/Length: [DATE] (3)
	''' Nullable: True
	''' Default value: (getdate())
	'''</Summary>
	<DataMember> Public Property DOB As Date? = Nothing

	'''<Summary>
	''' Name of model object: [LookedAfterChild]
	''' Db column name: [LookedAfterChild]
	''' Type/Length: [BIT] (1)
	''' Nullable: True
	''' Default value: ((0))
	'''</Summary>
	<DataMember> Public Property LookedAfterChild As System.Boolean? = Nothing

	'''<Summary>
	''' Name of model object: [AssessmentCode]
	''' Db column name: [AssessmentCode]
	''' Type/Length: [CHAR] (5)
	''' Nullable: True
	''' Default value:  (null)
	'''</Summary>
	<DataMember> Public Property AssessmentCode As System.String = Nothing

	'''<Summary>
	''' Name of model object: [HireStatus]
	''' Db column name: [HireStatus]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: False
	''' Default value: ((0))
	'''</Summary>
	<DataMember> Public Property HireStatus As System.String = ""

	'''<Summary>
	''' Name of model object: [ResourceTypeDsc]
	''' Db column name: [ResourceTypeDsc]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: True
	''' Default value:  (null)
	'''</Summary>
	<DataMember> Public Property ResourceTypeDsc As System.String = Nothing

	'''<Summary>
	''' Name of model object: [ResourceGroupDsc]
	''' Db column name: [ResourceGroupDsc]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: True
	''' Default value:  (null)
	'''</Summary>
	<DataMember> Public Property ResourceGroupDsc As System.String = Nothing

	#End Region


	#Region "[Integrated Child Models]"

	''' <summary>
	''' One or more matching child model(s) -> [List(Of ConsultationEventBooking_SelectPupilSummary_SessionNoModel)]. Use Include_Children to populate.
	''' </summary>
	<DataMember> Public Property ConsultationEventBooking_SelectPupilSummary_SessionNoModelList As List(Of ConsultationEventBooking_SelectPupilSummary_SessionNoModel) = New List(Of ConsultationEventBooking_SelectPupilSummary_SessionNoModel)

	''' <summary>
	''' One or more matching child model(s) -> [List(Of ConsultationEventBooking_SelectPupilSummary_ExamRecordModel)]. Use Include_Children to populate.
	''' </summary>
	<DataMember> Public Property ConsultationEventBooking_SelectPupilSummary_ExamRecordModelList As List(Of ConsultationEventBooking_SelectPupilSummary_ExamRecordModel) = New List(Of ConsultationEventBooking_SelectPupilSummary_ExamRecordModel)

	#End Region

End Class


''' <summary>
''' One row per entry in the parent's SessionNo list; inherits BaseModel rather than ListBaseModel,
''' like the exam record child.
''' </summary>
Public Class ConsultationEventBooking_SelectPupilSummary_SessionNoModel
	Inherits Tortenix.Xperios.Core.BaseModel


	#Region "[PXConsultationEventBooking]"

	<DataMember> Public Property TuitionApplicant As System.Guid? = Nothing
	''' <summary>
	''' Zero is the default, so a row never filled cannot be told apart from session number zero.
	''' </summary>
	<DataMember> Public Property SessionNo As Integer = 0

	#End Region


	#Region "[PXConsultationEventSession]"

	''' <summary>
	''' Nullable; Nothing means no start time was supplied for this row.
	''' </summary>
	<DataMember> Public Property StartDateTime As Date? = Nothing

	#End Region


	#Region "[PXRegisterKey]"

	''' <summary>
	''' Three states: True, False or Nothing. In an If, Nothing counts as False, so a missing
	''' register mark reads the same as not present unless HasValue is checked first.
	''' </summary>
	<DataMember> Public Property Present As System.Boolean? = Nothing
	''' <summary>
	''' RegisterKeyChar and RegisterKeyDsc default to Nothing, unlike Description, which defaults to
	''' an empty string; string calls on them need a null check.
	''' </summary>
	<DataMember> Public Property RegisterKeyChar As System.String = Nothing
	<DataMember> Public Property RegisterKeyDsc As System.String = Nothing

	#End Region


	#Region "[PXRegisterVisit]"

	<DataMember> Public Property Description As System.String = ""

	#End Region

End Class

''' <summary>
''' One row per exam result in the parent's exam record list. DatePassed defaults to the
''' construction time and is not nullable, so an unfilled row shows a pass date of now; Notes maps
''' to an unbounded TEXT column.
''' </summary>
Public Class ConsultationEventBooking_SelectPupilSummary_ExamRecordModel
	Inherits Tortenix.Xperios.Core.BaseModel


	#Region "Properties"

	'''<Summary>
	''' Name of model object: [TuitionApplicant]
	''' Db column name: [TuitionApplicant]
	''' Type/Length: [UNIQUEIDENTIFIER] (16)
	''' Nullable: True
	'''</Summary>
	<DataMember> Public Property TuitionApplicant As System.Guid? = Nothing

	'''<Summary>
	''' Name of model object: [ExamRecord]
	''' Db column name: [ExamRecord]
	''' Type/Length: [UNIQUEIDENTIFIER] (16)
	''' Nullable: False
	'''</Summary>
	<DataMember> Public Property ExamRecord As System.Guid = System.Guid.Empty

	'''<Summary>
	''' Name of model object: [PupilID]
	''' Db column name: [PupilID]
	''' Type/Length: [UNIQUEIDENTIFIER] (16)
	''' Nullable: False
	'''</Summary>
	<DataMember> Public Property PupilID As System.Guid = System.Guid.Empty

	'''<Summary>
	''' Name of model object: [ExamCode]
	''' Db column name: [ExamCode]
	''' Type/Length: [NVARCHAR] (10)
	''' Nullable: False
	'''</Summary>
	<DataMember> Public Property ExamCode As System.String = ""

	'''<Summary>
	''' Name of model object: [DatePassed]
	''' Db column name: [DatePassed]
	''' Type/Length: [DATETIME] (8)
	''' Nullable: False
	'''</Summary>
	<DataMember> Public Property DatePassed As Date = Date.Now

	'''<Summary>
	''' Name of model object: [Notes]
	''' Db column name: [Notes]
	''' Type/Length: [TEXT] (2147483647)
	''' Nullable: False
	'''</Summary>
	<DataMember> Public Property Notes As System.String = ""

	'''<Summary>
	''' Name of model object: [LevelAchieved]
	''' Db column name: [LevelAchieved]
	''' Type/Length: [CHAR] (2)
	''' Nullable: False
	'''</Summary>
	<DataMember> Public Property LevelAchieved As System.String = ""

	'''<Summary>
	''' Name of model object: [ExamBoardName]
	''' Db column name: [ExamBoardName]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: True
	'''</Summary>
	<DataMember> Public Property ExamBoardName As System.String = Nothing

	'''<Summary>
	''' Name of model object: [ExamBoardGradeDsc]
	''' Db column name: [ExamBoardGradeDsc]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: True
	'''</Summary>
	<DataMember> Public Property ExamBoardGradeDsc As System.String = Nothing

	'''<Summary>
	''' Name of model object: [SubjectDsc]
	''' Db column name: [SubjectDsc]
	''' Type/Length: [NVARCHAR] (50)
	''' Nullable: True
	'''</Summary>
	<DataMember> Public Property SubjectDsc As System.String = Nothing

	#End Region

End Class

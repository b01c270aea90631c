Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Reads and saves booking pupils through the "BookingPupil" service endpoints. Saved models
''' are marked unchanged only after the server reports success.
''' </summary>
Public Class BookingPupilProxy
	Inherits TortenixBaseProxy

	Public Sub New()


	End Sub

	''' <summary>
	''' Creates a new BookingPupilProxy object
	''' </summary>
	''' <param name="APIKey">The APIKey (Lower case guid with hypens e.g. Partner ID)</param>
	''' <param name="UseMaster">Flag which indicates whether to use the master database. True = Master, False = Partner instance level datbase</param>
	''' <param name="UseUnauthorisedAPIService">Flag which indicates to the base proxy whether it should use the unauthorised API service endpoints.</param>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		' With an APIKey, the unauthorised endpoints are used by default. The other overload
		' defaults this flag to False.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Creates a new BookingPupilProxy object
	''' </summary>
	''' <param name="UseMaster">Flag which indicates whether to use the master database. True = Master, False = Partner instance level datbase</param>
	''' <param name="UseUnauthorisedAPIService">Flag which indicates to the base proxy whether it should use the unauthorised API service endpoints. Optional parameter, default is false.</param>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		' No APIKey is set here, so it keeps whatever value the base proxy holds.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub


	Public Async Function UpdateBookingPupilModelAsync(BookingPupilModel As BookingPupilModel) As Task(Of ServerReplyContext)
		Dim res As ServerReplyContext = Await MyBase.UpdateModelAsync(Of BookingPupilModel)("BookingPupil", BookingPupilModel).ConfigureAwait(False)
		' A failed save leaves the model's pending changes in place, so it can be sent again.
		If res.Success Then BookingPupilModel.AcceptAllChanges()
		Return res
	End Function

	Public Async Function UpdateBookingPupilModelListAsync(BookingPupilModels As List(Of BookingPupilModel)) As Task(Of ServerReplyContext)

		If BookingPupilModels.Count > 0 Then

			' Only added, modified or deleted models are sent. If none have changes, the
			' server is still called with an empty list.
			Dim modelChangesList As List(Of BookingPupilModel) = BookingPupilModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

			Dim ServerReply As ServerReplyContext = Await MyBase.UpdateModelListAsync(Of BookingPupilModel)("BookingPupil", modelChangesList).ConfigureAwait(False)

			If ServerReply.Success Then
				' Only the models that were sent are accepted. A failed reply leaves every
				' model's state as it was.
				For Each item As BookingPupilModel In modelChangesList
					item.AcceptAllChanges()
				Next
			End If

			Return ServerReply

		End If

		' An empty list makes no server call and returns a new, default reply. A Nothing list
		' throws at Count.
		Return New ServerReplyContext

	End Function


	Public Async Function GetBookingPupilModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
		' The defaults give "IncludeArchive=False&Offset=0&Take=10000".
		Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await MyBase.GetModelListAsync(Of BookingPupilModel)("BookingPupil/GetBookingPupilModelList", Parameters).ConfigureAwait(False)
	End Function

	Public Async Function GetBookingPupilModelAsync(BookingPupil As Guid) As Task(Of ServerModelReplyContext(Of BookingPupilModel))
		Dim Parameters As String = $"BookingPupil={BookingPupil}"
		Return Await MyBase.GetModelAsync(Of BookingPupilModel)("BookingPupil", Parameters).ConfigureAwait(False)
	End Function

	Public Async Function GetBookingPupilModelListByBookingIDAsync(BookingID As Guid) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
		Dim Parameters As String = $"BookingID={BookingID}"
		Return Await MyBase.GetModelListAsync(Of BookingPupilModel)("BookingPupil/GetBookingPupilModelListByBookingID", Parameters).ConfigureAwait(False)
	End Function
	Public Async Function GetBookingPupilModelListByContact1IDAsync(Contact1ID As Guid) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
		Dim Parameters As String = $"Contact1ID={Contact1ID}"
		Return Await MyBase.GetModelListAsync(Of BookingPupilModel)("BookingPupil/GetBookingPupilModelListByContact1ID", Parameters).ConfigureAwait(False)
	End Function
	Public Async Function GetBookingPupilModelListByContact2IDAsync(Contact2ID As Guid) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
		Dim Parameters As String = $"Contact2ID={Contact2ID}"
		Return Await MyBase.GetModelListAsync(Of BookingPupilModel)("BookingPupil/GetBookingPupilModelListByContact2ID", Parameters).ConfigureAwait(False)
	End Function
	Public Async Function GetBookingPupilModelListByGenderAsync(Gender As Guid) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
		Dim Parameters As String = $"Gender={Gender}"
		Return Await MyBase.GetModelListAsync(Of BookingPupilModel)("BookingPupil/GetBookingPupilModelListByGender", Parameters).ConfigureAwait(False)
	End Function
	Public Async Function GetBookingPupilModelListByMedicalInformationFormAsync(MedicalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of BookingPupilModel))
		Dim Parameters As String = $"MedicalInformationForm={MedicalInformationForm}"
		Return Await MyBase.GetModelListAsync(Of BookingPupilModel)("BookingPupil/GetBookingPupilModelListByMedicalInformationForm", Parameters).ConfigureAwait(False)
	End Function
End Class

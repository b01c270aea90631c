' Loads the exam sessions available online for a given service type from the server, wraps each
' one in an item view model, and supplies column header labels for a list view. GetItemsAsync asks
' the exam session proxy for the records and passes the reply to LoadListAsync. LoadListAsync
' rebuilds VmList only when the reply succeeded, then always resets the current record to the
' first. Each label prefers a user-defined description and otherwise falls back to a language
' lookup with an English default.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ExamSession_SelectOnLineAvailabilityViewModelCollection
	Inherits ListBaseViewModelCollection(Of ExamSession_SelectOnLineAvailabilityViewModel)

	''' <summary>
	''' Standalone form: the view model is marked as not a dependency, and no root or parent is set
	''' before initialising.
	''' </summary>
	Public Sub New()
		IsDependancyViewModel = False
		InitialiseViewModel()
	End Sub

	''' <summary>
	''' Nested form: the root and parent are set before InitialiseViewModel runs, and the view model
	''' is marked as not complex.
	''' </summary>
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
		SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = False

		InitialiseViewModel()
	End Sub

	''' <summary>
	''' Builds an item view model tied to this collection around the given model, but, unlike
	''' LoadListAsync, it does not await InitialiseDataloadAsync on it.
	''' </summary>
	Public Function Add(ByVal ExamSession_SelectOnLineAvailabilityModel As Models.ExamSession_SelectOnLineAvailabilityModel) As ExamSession_SelectOnLineAvailabilityViewModel
		Return New ExamSession_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = ExamSession_SelectOnLineAvailabilityModel}
	End Function

#Region " View Model Properties "

	Public ReadOnly Property ActivityLevel_ColLabel() As String
		Get 
			Dim Result As String = ""
			' When UserGetLabelDsc returns False, the header comes from the language lookup for
			' the same key, defaulting to the English text. Every label property below follows
			' this pattern.
			If UserGetLabelDsc("ActivityLevel", Result) = False Then Result = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
			Return Result
		End Get
	End Property

	Public ReadOnly Property ActivitySection_ColLabel() As String
		Get 
			Dim Result As String = ""
			If UserGetLabelDsc("ActivitySection", Result) = False Then Result = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
			Return Result
		End Get
	End Property

	Public ReadOnly Property Audience_ColLabel() As String
		Get 
			Dim Result As String = ""
			If UserGetLabelDsc("Audience", Result) = False Then Result = XperiosLanguage.GetLanguageString("Audience", "Audience")
			Return Result
		End Get
	End Property

	Public ReadOnly Property Cost_ColLabel() As String
		Get 
			Dim Result As String = ""
			If UserGetLabelDsc("Cost", Result) = False Then Result = XperiosLanguage.GetLanguageString("Cost", "Cost")
			Return Result
		End Get
	End Property

	Public ReadOnly Property EndDate_ColLabel() As String
		Get 
			Dim Result As String = ""
			If UserGetLabelDsc("EndDate", Result) = False Then Result = XperiosLanguage.GetLanguageString("EndDate", "End Date")
			Return Result
		End Get
	End Property

	Public ReadOnly Property ExamSession_ColLabel() As String
		Get 
			Dim Result As String = ""
			If UserGetLabelDsc("ExamSession", Result) = False Then Result = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
			Return Result
		End Get
	End Property

	Public ReadOnly Property ExamSessionCode_ColLabel() As String
		Get 
			Dim Result As String = ""
			If UserGetLabelDsc("ExamSessionCode", Result) = False Then Result = XperiosLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
			Return Result
		End Get
	End Property

	Public ReadOnly Property ExamSessionDsc_ColLabel() As String
		Get 
			Dim Result As String = ""
			' This falls back to "Exam Session", the same default as ExamSession_ColLabel, so the
			' two headers match unless a user label or a language string tells them apart.
			If UserGetLabelDsc("ExamSessionDsc", Result) = False Then Result = XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
			Return Result
		End Get
	End Property

	Public ReadOnly Property FullDsc_ColLabel() As String
		Get 
			Dim Result As String = ""
			If UserGetLabelDsc("FullDsc", Result) = False Then Result = XperiosLanguage.GetLanguageString("FullDsc", "Full")
			Return Result
		End Get
	End Property

	Public ReadOnly Property MinimumRequirements_ColLabel() As String
		Get 
			Dim Result As String = ""
			If UserGetLabelDsc("MinimumRequirements", Result) = False Then Result = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
			Return Result
		End Get
	End Property

	Public ReadOnly Property ServiceType_ColLabel() As String
		Get 
			Dim Result As String = ""
			If UserGetLabelDsc("ServiceType", Result) = False Then Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
			Return Result
		End Get
	End Property

	Public ReadOnly Property StartDate_ColLabel() As String
		Get 
			Dim Result As String = ""
			If UserGetLabelDsc("StartDate", Result) = False Then Result = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
			Return Result
		End Get
	End Property


#End Region

#Region " View Model Commands "

#End Region

#Region " Xperos Data Process Methods "

	''' <summary>
	''' The reply is returned after the list has been loaded, so callers can check Success
	''' themselves.
	''' </summary>
	Public Async Function GetItemsAsync(ByVal ServiceType As System.Guid) As Task(Of ServerModelListReplyContext(Of Models.ExamSession_SelectOnLineAvailabilityModel))
		Dim ServerReply As ServerModelListReplyContext(Of Models.ExamSession_SelectOnLineAvailabilityModel) = Await New ExamSessionProxy(UseMaster, False).SelectOnLineAvailabilityAsync(ServiceType)
		Await LoadListAsync(ServerReply)
		Return ServerReply
	End Function

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.ExamSession_SelectOnLineAvailabilityModel)) As Task
		' On a failed reply the existing items are left in VmList unchanged.
		If ServerReply.Success Then
			VmList.Clear()

			For Each model As Models.ExamSession_SelectOnLineAvailabilityModel In ServerReply.ModelList
				' Items are created and loaded one at a time, in the order the server listed them,
				' so a slow item load delays the ones after it.
				Await New ExamSession_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = model}.InitialiseDataloadAsync
			Next

			' Bindings are notified once, after the whole list has been rebuilt, rather than once
			' per item.
			RaisePropertyChanged("VmList")
		End If
		' This runs on failure too, so the current record is reset to the first even when nothing
		' new was loaded.
		RefreshCollectionList(SetCurrentRecordEnum.SetToFirstRecord)
	End Function

#End Region

End Class

' Holds a list of pupil report rows selected by a pupil or debtor contact and a report period, and
' supplies localised column headings for them. GetItemsAsync fetches the rows through
' ReportPupilProxy. LoadListAsync then wraps each returned model in a
' ReportPupil_SelectByPupilOrDebtorViewModel owned by this collection, awaits its data load, and
' sends one VmList change notice. Each _ColLabel property first asks the base class for a
' user-defined label under a key, and falls back to the language table with an English default.
' The current record is reset to the first row after every load attempt, whether or not it
' succeeded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ReportPupil_SelectByPupilOrDebtorViewModelCollection
	Inherits ListBaseViewModelCollection(Of ReportPupil_SelectByPupilOrDebtorViewModel)

	''' <summary>
	''' Standalone form: marks the collection as not a dependency view model before
	''' InitialiseViewModel runs.
	''' </summary>
	Public Sub New()
		IsDependancyViewModel = False
		InitialiseViewModel()
	End Sub

	''' <summary>
	''' Nested form: links the collection to its root and parent view models and marks it as not
	''' complex, and sets all of these before InitialiseViewModel is called, as the parameterless
	''' form does.
	''' </summary>
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
		SetRootViewModel(RootViewModel)
		MyBase.ParentViewModel = ParentViewModel

		MyBase.ComplexViewModel = False
		InitialiseViewModel()

	End Sub

	''' <summary>
	''' Builds one item view model over the given model with this collection as its owner, passing
	''' True as the same second argument LoadListAsync uses, and returns it; this method itself does
	''' not touch VmList.
	''' </summary>
	Public Function Add(ReportPupil_SelectByPupilOrDebtorModel As ReportPupil_SelectByPupilOrDebtorModel) As ReportPupil_SelectByPupilOrDebtorViewModel
		Return New ReportPupil_SelectByPupilOrDebtorViewModel(Me, True) With {.ItemModel = ReportPupil_SelectByPupilOrDebtorModel}
	End Function

	''' <summary>
	''' Every _ColLabel property below follows one pattern: UserGetLabelDsc fills Result by
	''' reference and returns True when a user label exists for the key; otherwise the language
	''' table is looked up by the same key, with the English text as default. For example, with no
	''' user label for FirstName, the heading comes from GetLanguageString("FirstName", "First
	''' Name").
	''' </summary>
	Public ReadOnly Property ActivityPlan_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ActivityPlan", Result) Then
				Result = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Shares its English default "Activity Plan" with ActivityPlan_ColLabel, so the two headings
	''' differ only when a user label or language entry exists for the ActivityPlanDsc key.
	''' </summary>
	Public ReadOnly Property ActivityPlanDsc_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ActivityPlanDsc", Result) Then
				Result = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property FirstName_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("FirstName", Result) Then
				Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property FromDate_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("FromDate", Result) Then
				Result = XperiosLanguage.GetLanguageString("FromDate", "From Date")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property LastName_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("LastName", Result) Then
				Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ReportAuthorisedBy_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ReportAuthorisedBy", Result) Then
				Result = XperiosLanguage.GetLanguageString("ReportAuthorisedBy", "Report Authorised By")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ReportManagerAnnotation_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ReportManagerAnnotation", Result) Then
				Result = XperiosLanguage.GetLanguageString("ReportManagerAnnotation", "Report Manager Annotation")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ReportManagerComment_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ReportManagerComment", Result) Then
				Result = XperiosLanguage.GetLanguageString("ReportManagerComment", "Report Manager Comment")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ReportPeriod_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ReportPeriod", Result) Then
				Result = XperiosLanguage.GetLanguageString("ReportPeriod", "Report Period")
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Shares its English default "Report Period" with ReportPeriod_ColLabel, so the two headings
	''' differ only when a user label or language entry exists for the ReportPeriodDsc key.
	''' </summary>
	Public ReadOnly Property ReportPeriodDsc_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ReportPeriodDsc", Result) Then
				Result = XperiosLanguage.GetLanguageString("ReportPeriodDsc", "Report Period")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ReportPupil_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ReportPupil", Result) Then
				Result = XperiosLanguage.GetLanguageString("ReportPupil", "Report Pupil")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ReportStatus_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ReportStatus", Result) Then
				Result = XperiosLanguage.GetLanguageString("ReportStatus", "Report Status")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ReportTeacherComment_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ReportTeacherComment", Result) Then
				Result = XperiosLanguage.GetLanguageString("ReportTeacherComment", "Report Teacher Comment")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ReportTeacherID_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ReportTeacherID", Result) Then
				Result = XperiosLanguage.GetLanguageString("ReportTeacherID", "Report Teacher ID")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property SourceID_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("SourceID", Result) Then
				Result = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property SourceType_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("SourceType", Result) Then
				Result = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property TeacherFirstName_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("TeacherFirstName", Result) Then
				Result = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property TeacherLastName_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("TeacherLastName", Result) Then
				Result = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property TeacherTitle_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("TeacherTitle", Result) Then
				Result = XperiosLanguage.GetLanguageString("TeacherTitle", "Teacher Title")
			End If
			Return Result
		End Get
	End Property

	Public ReadOnly Property ToDate_ColLabel As String
		Get
			Dim Result As String = ""
			If Not MyBase.UserGetLabelDsc("ToDate", Result) Then
				Result = XperiosLanguage.GetLanguageString("ToDate", "To Date")
			End If
			Return Result
		End Get
	End Property

	''' <summary>
	''' Fetches the rows matching ContactID and ReportPeriod and loads them. The reply is returned
	''' whether or not it succeeded, so callers can check Success themselves. With ClearList left
	''' False, new rows are appended to those already held.
	''' </summary>
	Public Async Function GetItemsAsync(
	  ByVal ContactID As System.Guid,
	  ByVal ReportPeriod As System.Guid,
	  Optional ByVal ClearList As Boolean = False) _
		As Task(Of ServerModelListReplyContext(Of ReportPupil_SelectByPupilOrDebtorModel))

		' A new proxy is built for each call, with UseMaster as its first argument and False as
		' its second.
		Dim ServerReply As ServerModelListReplyContext(Of ReportPupil_SelectByPupilOrDebtorModel) =
		Await New ReportPupilProxy(UseMaster, False).SelectByPupilOrDebtorAsync(ContactID, ReportPeriod)
		Await LoadListAsync(ServerReply, ClearList)

		Return ServerReply

	End Function

	''' <summary>
	''' Applies a server reply to the list. On failure nothing is cleared or added, even when
	''' ClearList is True, so earlier rows survive a failed fetch.
	''' </summary>
	Private Async Function LoadListAsync(
	  ByVal ServerReply As ServerModelListReplyContext(Of ReportPupil_SelectByPupilOrDebtorModel),
	  ByVal ClearList As Boolean) _
		As Task

		If ServerReply.Success Then
			' Clearing waits until success is known, so a failed reply never leaves an empty list
			' behind.
			If ClearList Then VmList.Clear()
			For Each Model As ReportPupil_SelectByPupilOrDebtorModel In ServerReply.ModelList
				' Items are wrapped and initialised one at a time in reply order; each
				' InitialiseDataloadAsync finishes before the next model is wrapped.
				Dim Vm = New ReportPupil_SelectByPupilOrDebtorViewModel(Me, True) With {.ItemModel = Model}
				Await Vm.InitialiseDataloadAsync()
			Next
			' A single change notice after the loop, rather than one per row, so bindings refresh
			' once per load.
			RaisePropertyChanged("VmList")
		End If
		' Runs outside the Success check, so the current record is reset to the first row even
		' after a failed fetch.
		RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
	End Function

End Class

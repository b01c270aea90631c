' Supplies localised column captions and a list of approval-source item view models rebuilt from
' model data. LoadListAsync clears the items, creates and initialises one item view model per
' model in input order, then raises the change and selects the first record.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models


Public Class TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection : Inherits ListBaseViewModelCollection(Of TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModel)

	''' <summary>
	''' Standalone use: no root or parent is set.
	''' </summary>
	Public Sub New()
		MyBase.New()
		IsDependancyViewModel = False

		InitialiseViewModel()
	End Sub
	''' <summary>
	''' Root and parent are set before InitialiseViewModel, so both are in place when it runs.
	''' </summary>
	Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
		MyBase.New()
		SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		ComplexViewModel = False
		InitialiseViewModel()
	End Sub

#Region "CollectionLabels"
	''' <summary>
	''' Each lookup key matches its property name.
	''' </summary>
	Public ReadOnly Property Subject_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("Subject_ColLabel", "Subject")
		End Get
	End Property
	Public ReadOnly Property SourceTypeDsc_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("SourceTypeDsc_ColLabel", "Source Type")
		End Get
	End Property
	Public ReadOnly Property StartDateTime_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("StartDateTime_ColLabel", "Start Date Time")
		End Get
	End Property

	Public ReadOnly Property Duration_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("Duration_ColLabel", "Duration")
		End Get
	End Property
	Public ReadOnly Property PayAmount_ColLabel As String
		Get
			Return XperiosLanguage.GetLanguageString("PayAmount_ColLabel", "Pay Amount")
		End Get
	End Property
#End Region


	Protected Friend Async Function LoadListAsync(ModelList As List(Of TeacherPayClaim_SelectPayClaimApprovals_SourceIDModel)) As Task
		' Clearing first makes each load replace earlier items rather than append to them.
		VmList.Clear()

		For Each itm In ModelList
			Dim newVm As TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModel = New TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModel(Me, True) With {
				.ItemModel = itm
			   }
			' Each item is awaited in turn, so initialisation is sequential.
			Await newVm.InitialiseDataloadAsync()
		Next
		RaisePropertyChanged(NameOf(VmList))
		' Runs once, after every item has initialised.
		Me.RefreshCollectionList(SetCurrentRecordEnum.First)
	End Function
End Class

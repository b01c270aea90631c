' Keeps a list of per-item view models for teaching contract year allowances, loads it from the
' server through TeachingContractYearAllowanceProxy, and saves changes back in one batch. Each
' load method fetches a reply, wraps each model in a view model created with this collection as
' owner, then raises change notices for VmList and VmFilteredList. Lookup lists for academic year,
' activity and teaching contract come from the parent view model by property name when
' IsDependancyViewModel is True. Otherwise LoadLookupsAsync fetches them once into local fields.
' UpdateListAsync sends only changed models, runs per-item hooks, then accepts changes and drops
' deleted items.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class TeachingContractYearAllowanceViewModelCollection
	Inherits ListBaseViewModelCollection(Of TeachingContractYearAllowanceViewModel)


#Region "Collection Field Labels"
	''' <summary>
	''' Each column label first asks UserGetLabelDsc for a user-defined caption; only if that
	''' returns False does it fall back to the language string, with the English text as default.
	''' </summary>
	Public ReadOnly Property AcademicYear_ColLabel As String
		Get
			Dim olabel As String = ""
			If Not UserGetLabelDsc("AcademicYear", olabel) Then
				olabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			End If
			Return olabel
		End Get
	End Property

	Public ReadOnly Property Allowance_ColLabel As String
		Get
			Dim olabel As String = ""
			If Not UserGetLabelDsc("Allowance", olabel) Then
				olabel = XperiosLanguage.GetLanguageString("Allowance", "Allowance")
			End If
			Return olabel
		End Get
	End Property

	Public ReadOnly Property MinimumMinutes_ColLabel As String
		Get
			Dim olabel As String = ""
			If Not UserGetLabelDsc("MinimumMinutes", olabel) Then
				olabel = XperiosLanguage.GetLanguageString("MinimumMinutes", "Minimum Minutes")
			End If
			Return olabel
		End Get
	End Property

	Public ReadOnly Property MinutesPerYear_ColLabel As String
		Get
			Dim olabel As String = ""
			If Not UserGetLabelDsc("MinutesPerYear", olabel) Then
				olabel = XperiosLanguage.GetLanguageString("MinutesPerYear", "Minutes Per Year")
			End If
			Return olabel
		End Get
	End Property

	Public ReadOnly Property TeachingContract_ColLabel As String
		Get
			Dim olabel As String = ""
			If Not UserGetLabelDsc("TeachingContract", olabel) Then
				olabel = XperiosLanguage.GetLanguageString("TeachingContract", "Teaching Contract")
			End If
			Return olabel
		End Get
	End Property

	Public ReadOnly Property TeachingContractYearAllowance_ColLabel As String
		Get
			Dim olabel As String = ""
			If Not UserGetLabelDsc("TeachingContractYearAllowance", olabel) Then
				olabel = XperiosLanguage.GetLanguageString("TeachingContractYearAllowance", "Teaching Contract Year Allowance")
			End If
			Return olabel
		End Get
	End Property
#End Region

	''' <summary>
	''' Root, parent and the dependency flag are set before InitialiseViewModel runs, so
	''' initialisation can already see them; IsDependancyViewModel defaults to True, meaning lookups
	''' come from the parent.
	''' </summary>
	Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)

		Me.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel

		Me.ComplexViewModel = False

		'Initialise the viewmodel
		InitialiseViewModel()

	End Sub


	''' <summary>
	''' Adds at most one stage per call, however many items changed: three modified rows still raise
	''' UpdateStages by 1, and no pending changes or no root leaves it alone.
	''' </summary>
	Public Sub IncrementUpdateStages()
		If Me.RootViewModel IsNot Nothing Then
			If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
				Me.RootViewModel.UpdateStages = Me.RootViewModel.UpdateStages + 1
			End If
		End If
	End Sub


	Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
	''' <summary>
	''' In dependency mode the getter reads the parent's list, so a value written by the setter is
	''' stored but not returned until the flag is False.
	''' </summary>
	Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
		Get
			If Me.IsDependancyViewModel Then
				Return Me.ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
			Else
				Return Me.m_AcademicYearLK
			End If
		End Get
		Set(value As List(Of LKAcademicYearViewModel))
			m_AcademicYearLK = value
		End Set
	End Property

	''' <summary>
	''' Standalone collections derive the available entries by passing the full lookup and the
	''' column name to the base FilterLookup; dependency collections take the parent's already
	''' filtered list.
	''' </summary>
	Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
		Get
			If Me.IsDependancyViewModel Then
				Return Me.ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
			Else
				Return Me.FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", Me.AcademicYearLK)
			End If
		End Get
	End Property

	Private m_ActivityLK As List(Of LKActivityViewModel)
	Public Property ActivityLK As List(Of LKActivityViewModel)
		Get
			If Me.IsDependancyViewModel Then
				Return Me.ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("ActivityLK")
			Else
				Return Me.m_ActivityLK
			End If
		End Get
		Set(value As List(Of LKActivityViewModel))
			m_ActivityLK = value
		End Set
	End Property

	Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
		Get
			If Me.IsDependancyViewModel Then
				Return Me.ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("AvailableActivityLK")
			Else
				Return Me.FilterLookup(Of LKActivityViewModel)("Activity", Me.ActivityLK)
			End If
		End Get
	End Property

	Private m_TeachingContractLK As List(Of LKTeachingContractViewModel)
	Public Property TeachingContractLK As List(Of LKTeachingContractViewModel)
		Get
			If Me.IsDependancyViewModel Then
				Return Me.ParentViewModel.GetValue(Of List(Of LKTeachingContractViewModel))("TeachingContractLK")
			Else
				Return Me.m_TeachingContractLK
			End If
		End Get
		Set(value As List(Of LKTeachingContractViewModel))
			m_TeachingContractLK = value
		End Set
	End Property

	Public ReadOnly Property AvailableTeachingContractLK As List(Of LKTeachingContractViewModel)
		Get
			If Me.IsDependancyViewModel Then
				Return Me.ParentViewModel.GetValue(Of List(Of LKTeachingContractViewModel))("AvailableTeachingContractLK")
			Else
				Return Me.FilterLookup(Of LKTeachingContractViewModel)("TeachingContract", Me.TeachingContractLK)
			End If
		End Get
	End Property


	''' <summary>
	''' The list is cleared only when the server succeeds and returns a model; a failed reply or a
	''' missing model leaves the current items in place, and the reply is returned either way.
	''' </summary>
	Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

		Dim osvrContext = Await New TeachingContractYearAllowanceProxy(Me.UseMaster, False).GetTeachingContractYearAllowanceModelAsync(ID)

		If osvrContext.Success Then

			If osvrContext.Model IsNot Nothing Then
				Me.VmList.Clear()
				Await (New TeachingContractYearAllowanceViewModel(Me, True, osvrContext.Model, Nothing, False)).InitialiseDataloadAsync()
				' Lookups are fetched here only for standalone collections, because dependency
				' collections read them from the parent.
				If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

				Me.RaisePropertyChanged("VmList")
				Me.RaisePropertyChanged("VmFilteredList")
			End If
		End If

		Return osvrContext
	End Function

	Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

		' The Using block disposes the proxy once the reply has been loaded.
		Using oProxy = New TeachingContractYearAllowanceProxy(Me.UseMaster, False) 'Dont use Master in Xperios2Client (we use Me.UseMaster)
			Dim osvrContext = Await oProxy.GetTeachingContractYearAllowanceModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

			' Only the first page clears the list: Offset 0 with Take 50 replaces the items, and a
			' following call with Offset 50 appends the next 50.
			Await LoadListAsync(osvrContext, Offset = 0)

			Return osvrContext.ToServerReplyContext
		End Using

	End Function

	''' <summary>
	''' ClearList defaults to False here, so repeated calls add to the list unless the caller asks
	''' for a reset; the raw list reply is returned rather than a converted one.
	''' </summary>
	Public Async Function GetItemsByAllowanceAsync(Allowance As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeachingContractYearAllowanceModel))

		Dim osvrContext = Await New TeachingContractYearAllowanceProxy(Me.UseMaster, False).GetTeachingContractYearAllowanceModelListByAllowanceAsync(Allowance)
		Await LoadListAsync(osvrContext, ClearList)
		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

		Return osvrContext
	End Function

	Public Async Function GetItemsByTeachingContractAsync(TeachingContract As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeachingContractYearAllowanceModel))

		Dim osvrContext = Await New TeachingContractYearAllowanceProxy(Me.UseMaster, False).GetTeachingContractYearAllowanceModelListByTeachingContractAsync(TeachingContract)
		Await LoadListAsync(osvrContext, ClearList)
		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

		Return osvrContext
	End Function

	Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeachingContractYearAllowanceModel))

		Dim osvrContext = Await New TeachingContractYearAllowanceProxy(Me.UseMaster, False).GetTeachingContractYearAllowanceModelListByAcademicYearAsync(AcademicYear)
		Await LoadListAsync(osvrContext, ClearList)
		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

		Return osvrContext
	End Function

	Public Async Function GetItemsByTeachingContractAcademicYearAsync(TeachingContract As Guid, AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeachingContractYearAllowanceModel))

		Dim osvrContext = Await New TeachingContractYearAllowanceProxy(Me.UseMaster, False).GetTeachingContractYearAllowanceModelListByTeachingContractAcademicYearAsync(TeachingContract, AcademicYear)
		Await LoadListAsync(osvrContext, ClearList)
		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

		Return osvrContext
	End Function

	''' <summary>
	''' A failed reply changes nothing and raises no notices; on success the list is optionally
	''' cleared and each model is loaded in server order.
	''' </summary>
	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeachingContractYearAllowanceModel), Optional ClearList As Boolean = True) As Task

		If ServerReply.Success Then
			If ClearList Then Me.VmList.Clear()
			For Each omodel In ServerReply.ModelList
				Await (New TeachingContractYearAllowanceViewModel(Me, True, omodel, Nothing, False)).InitialiseDataloadAsync()
			Next
			Me.RaisePropertyChanged("VmList")
			Me.RaisePropertyChanged("VmFilteredList")
		End If
	End Function

	''' <summary>
	''' Items are matched on the TeachingContractYearAllowance key: a match gets the new model,
	''' otherwise a new view model is created, and both paths reload data and linked tables. Items
	''' absent from ItemList stay, and no change notice is raised.
	''' </summary>
	Public Async Function LoadDependantListAsync(ItemList As List(Of TeachingContractYearAllowanceModel)) As Task
		For Each omodel In ItemList
			Dim ovm = Me.VmList.Where(Function(x) x.TeachingContractYearAllowance = omodel.TeachingContractYearAllowance).FirstOrDefault
			If ovm Is Nothing Then
				ovm = New TeachingContractYearAllowanceViewModel(Me, True, omodel, Nothing, False)
			Else
				ovm.ItemModel = omodel
			End If
			Await ovm.InitialiseDataloadAsync()
			Await ovm.GetLinkedTablesAsync()
		Next
	End Function


	Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.AllChanges) As Task(Of ServerReplyContext)


		' Stays a fresh reply when nothing needs sending, so the server call is skipped and only
		' the hooks below run.
		Dim osvrContext As New ServerReplyContext

		Dim oProxy As New TeachingContractYearAllowanceProxy(Me.UseMaster, False)

		' IsUpdateRequired applies the ObjectStateAction filter, so AllChanges sends adds, edits
		' and deletes together in one call.
		Dim olist = (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select x.ItemModel).ToList

		If olist.Count > 0 Then
			osvrContext = Await oProxy.UpdateTeachingContractYearAllowanceModelListAsync(olist)

			If osvrContext.Success Then
				' The after-update hook runs only for items that actually changed; the first
				' failure returns at once, before any change is accepted, so pending states remain
				' for a retry.
				For Each ovm In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
					osvrContext = Await ovm.AfterUpdateUserCodeAsync()
					If Not osvrContext.Success Then
						Return osvrContext
					End If
				Next
				'Incremnet the progress
				If Me.RootViewModel IsNot Nothing Then
					' Progress advances once per collection save, not once per item.
					Me.RootViewModel.UpdateProgress = Me.RootViewModel.UpdateProgress + 1
				End If
			Else
				Return osvrContext
			End If
		End If

		' This second hook runs for every item, changed or not; on failure that item's Modified
		' flag is cleared before returning.
		For Each oVm In Me.VmList
			osvrContext = Await oVm.AfterUpdateProcessUserCodeAsync()
			If Not osvrContext.Success Then
				oVm.Modified = False
				Return osvrContext
			End If
		Next


		' ToList takes a snapshot so that removing deleted items from VmList does not disturb the
		' enumeration.
		For Each ovm In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
			ovm.ItemModel.AcceptAllChanges()
			' Items still in the Deleted state after their changes are accepted are dropped from
			' the list.
			If ovm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
				Me.VmList.Remove(ovm)
			End If
		Next

		' Carries the reply of the last hook run, or the batch reply when there were no items.
		Return osvrContext
	End Function

	''' <summary>
	''' LookupsLoaded makes this run once per instance; dependency collections only set the flag,
	''' and the result is True even when a lookup fetch failed.
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

		If Not Me.LookupsLoaded Then
			If Not Me.IsDependancyViewModel Then
				'NA For Lookups in parent

				Dim oLkProxy As AcademicYearProxy

				oLkProxy = New AcademicYearProxy(Me.UseMaster, False)

				' A failed lookup leaves an empty list rather than Nothing, so bound controls and
				' FilterLookup always receive a list.
				Dim oSvrRes = Await oLkProxy.AcademicYearLookupAsync("")
				Dim oVmList As List(Of LKAcademicYearViewModel)

				oVmList = New List(Of LKAcademicYearViewModel)
				If oSvrRes.Success Then
					For Each oModel In oSvrRes.ModelList
						oVmList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = oModel})
					Next
					Me.AcademicYearLK = oVmList
				Else
					Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
				End If
				' These notices make bound controls re-read the available entries and the display
				' name that depends on them.
				Me.RaisePropertyChanged("AvailableAcademicYearLK")
				Me.RaisePropertyChanged("AcademicYear_DisplayName")

				Dim oLkProxy1 As ActivityProxy
				oLkProxy1 = New ActivityProxy(Me.UseMaster, False)

				Dim oSvrRes1 = Await oLkProxy1.ActivityLookupAsync("")
				Dim oVmList1 As List(Of LKActivityViewModel)

				oVmList1 = New List(Of LKActivityViewModel)
				If oSvrRes1.Success Then
					For Each oModel In oSvrRes1.ModelList
						oVmList1.Add(New LKActivityViewModel With {.LKActivityModel = oModel})
					Next
					Me.ActivityLK = oVmList1
				Else
					Me.ActivityLK = New List(Of LKActivityViewModel)
				End If
				Me.RaisePropertyChanged("AvailableActivityLK")
				' The activity lookup drives the Allowance column, which is why its display name
				' is refreshed here.
				Me.RaisePropertyChanged("Allowance_DisplayName")

				Dim oLkProxy2 As TeachingContractProxy

				oLkProxy2 = New TeachingContractProxy(Me.UseMaster, False)

				Dim oSvrRes2 = Await oLkProxy2.TeachingContractLookupAsync("")
				Dim oVmList2 As List(Of LKTeachingContractViewModel)

				oVmList2 = New List(Of LKTeachingContractViewModel)
				If oSvrRes2.Success Then
					For Each oModel In oSvrRes2.ModelList
						oVmList2.Add(New LKTeachingContractViewModel With {.LKTeachingContractModel = oModel})
					Next
					Me.TeachingContractLK = oVmList2
				Else
					Me.TeachingContractLK = New List(Of LKTeachingContractViewModel)
				End If
				Me.RaisePropertyChanged("AvailableTeachingContractLK")
				Me.RaisePropertyChanged("TeachingContract_DisplayName")

			End If

			' Set even in dependency mode so later load calls skip this block.
			Me.LookupsLoaded = True
		End If

		Return True

	End Function

End Class

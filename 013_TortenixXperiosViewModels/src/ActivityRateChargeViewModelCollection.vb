' Holds the list of activity rate charge view models that belong to an activity rate, loads them
' through ActivityRateChargeProxy, exposes grid column labels, the academic year lookup and
' visibility flags, and saves changes back. Each loader asks the proxy for models and wraps each
' one in a new ActivityRateChargeViewModel built with this collection as its first argument, then
' awaits its InitialiseDataloadAsync; the collection never adds items to VmList itself.
' IsDependancyViewModel decides whether the academic year lookups are read from ParentViewModel or
' fetched and held here. Saving runs in a fixed order: user hooks, a batch save, lookup refresh,
' sync calls, more hooks, then AcceptAllChanges.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The visibility flags cast RootViewModel to ActivityRateViewModel, so this collection only works
''' under such a root.
''' </summary>
Public Class ActivityRateChargeViewModelCollection
	Inherits ListBaseViewModelCollection(Of ActivityRateChargeViewModel)

	''' <summary>
	''' Backing store for AcademicYearLK, filled by LoadLookupsAsync. The getter reads it only when
	''' the collection is not a dependency.
	''' </summary>
	Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)

	''' <summary>
	''' The root and parent are assigned before InitialiseViewModel runs, so initialisation can
	''' already see them. IsDependancyViewModel defaults to True, which makes the collection read
	''' its lookups from the parent.
	''' </summary>
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
		SetRootViewModel(RootViewModel)

		Me.ParentViewModel = ParentViewModel
		Me.IsDependancyViewModel = IsDependancyViewModel
		Me.ComplexViewModel = False

		InitialiseViewModel()
	End Sub

	''' <summary>
	''' Each _ColLabel property follows the same pattern. A label returned by UserGetLabelDsc for
	''' the field key wins. If that call returns False, the label comes from XperiosLanguage for the
	''' same key, with the English text given as the fallback.
	''' </summary>
	Public ReadOnly Property AcademicYear_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("AcademicYear", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property ActivityRate_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("ActivityRate", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property ActivityRateCharge_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("ActivityRateCharge", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("ActivityRateCharge", "Activity Rate Charge")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property Band1UpperLimit_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("Band1UpperLimit", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Band1UpperLimit", "Band 1 Upper Limit")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property Band2Charge_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("Band2Charge", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Band2Charge", "Band 2 Charge")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property Band2UpperLimit_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("Band2UpperLimit", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Band2UpperLimit", "Band 2 Upper Limit")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property Band3Charge_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("Band3Charge", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Band3Charge", "Band 3 Charge")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property Band3UpperLimit_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("Band3UpperLimit", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Band3UpperLimit", "Band 3 Upper Limit")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property Band4Charge_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("Band4Charge", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Band4Charge", "Band 4 Charge")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property BreakStartCharge_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("BreakStartCharge", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("BreakStartCharge", "Break Start Charge")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property Charge_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("Charge", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("Charge", "Charge")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property DeliveryCharge_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("DeliveryCharge", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
			End If
			Return LabelDsc
		End Get
	End Property
	Public ReadOnly Property DepositCharge_ColLabel As String
		Get
			Dim LabelDsc As String = ""
			If UserGetLabelDsc("DepositCharge", LabelDsc) = False Then
				LabelDsc = XperiosLanguage.GetLanguageString("DepositCharge", "Deposit Charge")
			End If
			Return LabelDsc
		End Get
	End Property

  ''' <summary>
  ''' Aggregate ... Into Count() yields an Integer that is used as a Boolean, so any non-zero count
  ''' counts as True. Three modified items give a count of 3, yet UpdateStages still rises by
  ''' exactly 1. The step is per collection, not per item. Items with no ItemModelBase are not
  ''' counted.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If RootViewModel IsNot Nothing Then
      Dim HasUpdateableListItems = Aggregate x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted() Into Count()
      If HasUpdateableListItems Then
        RootViewModel.UpdateStages = RootViewModel.UpdateStages + 1
      End If
    End If
  End Sub

  ''' <summary>
  ''' In dependency mode the getter asks the parent for its "AcademicYearLK" value through GetValue,
  ''' while the setter always writes the local field. A value set in that mode is therefore not what
  ''' the getter returns.
  ''' </summary>
  Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      If IsDependancyViewModel Then
        Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
      Else
        Return m_AcademicYearLK
      End If
    End Get
    Set(ByVal value As List(Of LKAcademicYearViewModel))
      m_AcademicYearLK = value
    End Set
  End Property

  ''' <summary>
  ''' When standalone, the full AcademicYearLK list is passed through FilterLookup under the
  ''' "AcademicYear" key. When it is a dependency, the parent's already computed
  ''' "AvailableAcademicYearLK" is used instead.
  ''' </summary>
  Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      If IsDependancyViewModel Then
        Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
      Else
        Return FilterLookup("AcademicYear", AcademicYearLK)
      End If
    End Get
  End Property


  ''' <summary>
  ''' Unlike the other column labels, this one bypasses both the user label override and the
  ''' language lookup.
  ''' </summary>
  Public ReadOnly Property BreakCharge_ColLabel() As String
    Get
      Return "Break Charge"
    End Get
  End Property

  ''' <summary>
  ''' DirectCast throws InvalidCastException if the root is a different view model type. A root of
  ''' Nothing gives a NullReferenceException on the member access.
  ''' </summary>
  Public ReadOnly Property ShowDeposit() As Boolean
    Get
      Return DirectCast(RootViewModel, ActivityRateViewModel).RequestDeposit
    End Get
  End Property
  Public ReadOnly Property ShowDelivery() As Boolean
    Get
      Return DirectCast(RootViewModel, ActivityRateViewModel).OfferDelivery
    End Get
  End Property
  Public ReadOnly Property ShowBreakStart() As Boolean
    Get
      Return DirectCast(RootViewModel, ActivityRateViewModel).OfferTermBreakStart
    End Get
  End Property
  ''' <summary>
  ''' Banding columns are shown only when the root's ActivityRateType equals "W". Every other value,
  ''' including an empty string, hides them.
  ''' </summary>
  Public ReadOnly Property ShowBanding() As Boolean
    Get
      Return DirectCast(RootViewModel, ActivityRateViewModel).ActivityRateType = "W"
    End Get
  End Property

  ''' <summary>
  ''' No item is excluded here. The whole VmList is returned sorted ascending by the academic year
  ''' number.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of ActivityRateChargeViewModel)
    Return From x In VmList Order By x.AcademicYear_AcademicYearNo
  End Function

  ''' <summary>
  ''' The item is built from the lookup model only: the full ItemModel argument is Nothing. It is
  ''' then made the current list item. On failure the error is copied into the reply and nothing
  ''' else changes. The load reply of the new item is not checked.
  ''' </summary>
  Public Shadows Async Function GetLookupItemAsync(ByVal ID As System.Guid) As Task(Of ServerObjectReplyContext(Of ActivityRateChargeViewModel))
    Dim AsyncReply As New ServerObjectReplyContext(Of ActivityRateChargeViewModel)
    Using DataProxy As New ActivityRateChargeProxy(UseMaster)
      Dim ServerLKModelReply = Await DataProxy.ActivityRateChargeLookupItemAsync(ID)
      If ServerLKModelReply.Success = False Then
        AsyncReply.SetError(ServerLKModelReply.ErrorContext)
      Else
        Dim fItemViewModel = New ActivityRateChargeViewModel(Me, True, Nothing, New LKActivityRateChargeViewModel With {.LKActivityRateChargeModel = ServerLKModelReply.Model})
        Dim DataLoadReply = Await fItemViewModel.InitialiseDataloadAsync
        AsyncReply.ReplyObject = fItemViewModel
        Await SetCurrentListItemAsync(fItemViewModel)
      End If
    End Using
    Return AsyncReply
  End Function

  ''' <summary>
  ''' The list is cleared before the server call. If that call fails, the method returns with the
  ''' list already empty. On success the collection is refreshed while keeping the existing current
  ''' record, and a new default reply is returned.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    Dim AsyncReply As New ServerReplyContext
    If ClearList Then VmList.Clear()
    Using DataProxy As New ActivityRateChargeProxy(UseMaster)

      Dim ServerLKModelReply = Await DataProxy.ActivityRateChargeLookupAsync(Predicate)
      If ServerLKModelReply.Success = False Then
        Return ServerLKModelReply.ToServerReplyContext
      Else
        For Each ResultModel In ServerLKModelReply.ModelList
          Dim DataLoadReply = Await New ActivityRateChargeViewModel(Me, True, Nothing, New LKActivityRateChargeViewModel With {.LKActivityRateChargeModel = ResultModel}).InitialiseDataloadAsync
        Next
      End If
    End Using
    RefreshCollectionList(SetCurrentRecordEnum.SetExisting)
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' When ClearList is False, results whose ActivityRateCharge key is already in VmList are
  ''' skipped. For example, if VmList holds A and the server returns A and B, only B is built. When
  ''' ClearList is True, no key check is made. Unlike GetLookupListAsync, no RefreshCollectionList
  ''' call follows.
  ''' </summary>
  Public Async Function GetLookupByAcademicYearAsync(ByVal AcademicYear As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    Dim AsyncReply As New ServerReplyContext
    If ClearList Then VmList.Clear()
    Using DataProxy As New ActivityRateChargeProxy(UseMaster)

      Dim ServerLKModelReply = Await DataProxy.ActivityRateChargeLookupByAcademicYearAsync(AcademicYear)
      If ServerLKModelReply.Success = False Then
        Return ServerLKModelReply.ToServerReplyContext
      Else
        For Each ResultModel In ServerLKModelReply.ModelList
          If ClearList OrElse Not (From x In VmList Where x.ActivityRateCharge = ResultModel.ActivityRateCharge).Any Then
            Dim DataLoadReply = Await New ActivityRateChargeViewModel(Me, True, Nothing, New LKActivityRateChargeViewModel With {.LKActivityRateChargeModel = ResultModel}).InitialiseDataloadAsync
          End If
        Next
      End If
    End Using
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Same clear-then-deduplicate flow as the academic year variant, filtered by activity rate on
  ''' the server.
  ''' </summary>
  Public Async Function GetLookupByActivityRateAsync(ByVal ActivityRate As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    Dim AsyncReply As New ServerReplyContext
    If ClearList Then VmList.Clear()
    Using DataProxy As New ActivityRateChargeProxy(UseMaster)

      Dim ServerLKModelReply = Await DataProxy.ActivityRateChargeLookupByActivityRateAsync(ActivityRate)
      If ServerLKModelReply.Success = False Then
        Return ServerLKModelReply.ToServerReplyContext
      Else
        For Each ResultModel In ServerLKModelReply.ModelList
          If ClearList OrElse Not (From x In VmList Where x.ActivityRateCharge = ResultModel.ActivityRateCharge).Any Then
            Dim DataLoadReply = Await New ActivityRateChargeViewModel(Me, True, Nothing, New LKActivityRateChargeViewModel With {.LKActivityRateChargeModel = ResultModel}).InitialiseDataloadAsync
          End If
        Next
      End If
    End Using
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Same flow again, with the server filtering on both activity rate and academic year.
  ''' </summary>
  Public Async Function GetLookupByActivityRateAcademicYearAsync(ByVal ActivityRate As System.Guid, ByVal AcademicYear As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    Dim AsyncReply As New ServerReplyContext
    If ClearList Then VmList.Clear()
    Using DataProxy As New ActivityRateChargeProxy(UseMaster)

      Dim ServerLKModelReply = Await DataProxy.ActivityRateChargeLookupByActivityRateAcademicYearAsync(ActivityRate, AcademicYear)
      If ServerLKModelReply.Success = False Then
        Return ServerLKModelReply.ToServerReplyContext
      Else
        For Each ResultModel In ServerLKModelReply.ModelList
          If ClearList OrElse Not (From x In VmList Where x.ActivityRateCharge = ResultModel.ActivityRateCharge).Any Then
            Dim DataLoadReply = Await New ActivityRateChargeViewModel(Me, True, Nothing, New LKActivityRateChargeViewModel With {.LKActivityRateChargeModel = ResultModel}).InitialiseDataloadAsync
          End If
        Next
      End If
    End Using
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' The proxy is disposed before the reply is examined. The list is cleared only when the call
  ''' succeeds and returns a model. A failed or empty reply leaves VmList untouched but is still
  ''' returned to the caller.
  ''' </summary>
  Public Async Function GetItemAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)

    Dim AsyncReply As New ServerReplyContext
    Dim ServerModelReply As ServerModelReplyContext(Of ActivityRateChargeModel)
    Using DataProxy As New ActivityRateChargeProxy(UseMaster)
      ServerModelReply = Await DataProxy.GetActivityRateChargeModelAsync(ID)
    End Using
    If ServerModelReply.Success AndAlso ServerModelReply.Model IsNot Nothing Then
      VmList.Clear()

      Dim DataLoadReply = Await New ActivityRateChargeViewModel(Me, True, ServerModelReply.Model).InitialiseDataloadAsync
      If Not IsDependancyViewModel Then
        LookupsLoaded = Await LoadLookupsAsync()
      End If
		RaisePropertyChanged("VmList")
		RaisePropertyChanged("VmFilteredList")
    End If
    Return ServerModelReply
  End Function

  ''' <summary>
  ''' Paging: an Offset of 0 replaces the list, while any later page appends to it. For example,
  ''' Offset 0 with Take 50 loads the first page fresh, and Offset 50 adds the next 50 items.
  ''' Archived rows are requested according to IncludeArchive.
  ''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
    Dim ServerModelReply As ServerModelListReplyContext(Of ActivityRateChargeModel)

    Using DataProxy As New ActivityRateChargeProxy(UseMaster)
      ServerModelReply = Await DataProxy.GetActivityRateChargeModelListAsync(IncludeArchive, Offset, Take)
    End Using
    Await LoadListAsync(ServerModelReply, Offset = 0)

    Return ServerModelReply.ToServerReplyContext
  End Function
  ''' <summary>
  ''' ClearList defaults to False here, unlike the lookup loaders, so results are appended without
  ''' any key check. Lookups are loaded for a standalone collection even when the server reply
  ''' failed.
  ''' </summary>
  Public Async Function GetItemsByAcademicYearAsync(ByVal AcademicYear As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))
    Dim ServerModelReply As ServerModelListReplyContext(Of ActivityRateChargeModel)
    Using DataProxy As New ActivityRateChargeProxy(UseMaster)
      ServerModelReply = Await DataProxy.GetActivityRateChargeModelListByAcademicYearAsync(AcademicYear)
    End Using
    Await LoadListAsync(ServerModelReply, ClearList)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    Return ServerModelReply
  End Function
  ''' <summary>
  ''' Same append-by-default flow as GetItemsByAcademicYearAsync, filtered by activity rate.
  ''' </summary>
  Public Async Function GetItemsByActivityRateAsync(ByVal ActivityRate As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))
    Dim ServerModelReply As ServerModelListReplyContext(Of ActivityRateChargeModel)
    Using DataProxy As New ActivityRateChargeProxy(UseMaster)
      ServerModelReply = Await DataProxy.GetActivityRateChargeModelListByActivityRateAsync(ActivityRate)
    End Using
    Await LoadListAsync(ServerModelReply, ClearList)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    Return ServerModelReply
  End Function
  ''' <summary>
  ''' Same flow, with the server filtering on both activity rate and academic year.
  ''' </summary>
  Public Async Function GetItemsByActivityRateAcademicYearAsync(ByVal ActivityRate As System.Guid, ByVal AcademicYear As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))
    Dim ServerModelReply As ServerModelListReplyContext(Of ActivityRateChargeModel)
    Using DataProxy As New ActivityRateChargeProxy(UseMaster)
      ServerModelReply = Await DataProxy.GetActivityRateChargeModelListByActivityRateAcademicYearAsync(ActivityRate, AcademicYear)
    End Using
    Await LoadListAsync(ServerModelReply, ClearList)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    Return ServerModelReply
  End Function
  ''' <summary>
  ''' A failed reply leaves everything as it was: the list is not cleared and no change
  ''' notifications are raised.
  ''' </summary>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ActivityRateChargeModel), Optional ByVal ClearList As Boolean = True) As Task
    If ServerReply.Success Then
      If ClearList Then VmList.Clear()
      For Each ResultModel In ServerReply.ModelList
        Dim DataLoadReply = Await New ActivityRateChargeViewModel(Me, True, ResultModel).InitialiseDataloadAsync
      Next

		RaisePropertyChanged("VmList")
		RaisePropertyChanged("VmFilteredList")
	End If

End Function

''' <summary>
''' Items are matched to existing view models by ActivityRateCharge key. A match has its ItemModel
''' replaced; otherwise a new view model is built. Either way it reloads and fetches its linked
''' tables. Existing items whose key is absent from ItemList are kept.
''' </summary>
Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ActivityRateChargeModel)) As Task
	For Each ResultModel In ItemList
		Dim DependantVm = VmList.Where(Function(x) x.ActivityRateCharge = ResultModel.ActivityRateCharge).FirstOrDefault
		If DependantVm Is Nothing Then
			DependantVm = New ActivityRateChargeViewModel(Me, True, ResultModel)
		Else
			DependantVm.ItemModel = ResultModel
		End If
		Dim DataLoadReply = Await DependantVm.InitialiseDataloadAsync
		Dim LinkedTableReply = Await DependantVm.GetLinkedTablesAsync
	Next
End Function

''' <summary>
''' Returns at the first failed step. Nothing is saved if a before-hook fails, and AcceptAllChanges
''' is skipped on any failure.
''' </summary>
Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.UpdateAllChanges) As Task(Of ServerReplyContext)
	Dim AsyncReply As New ServerReplyContext
	Dim DataProxy As New ActivityRateChargeProxy(UseMaster)
	For Each fItemViewModel In VmList
		' The pre-process hook runs on every item, changed or not. The first failure aborts before
		' any data is sent.
		AsyncReply = Await fItemViewModel.BeforeUpdateProcessUserCodeAsync
		If Not AsyncReply.Success Then
			Return AsyncReply
		End If
	Next

	' Only items whose model needs saving under the given ObjectStateAction get the per-item
	' before-update hook.
	For Each fItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
		AsyncReply = Await fItemViewModel.BeforeUpdateUserCodeAsync
		If Not AsyncReply.Success Then
			Return AsyncReply
		End If
	Next

    Dim ItemModelList = (From fItemViewModel In VmList Where fItemViewModel.ItemModelBase IsNot Nothing AndAlso fItemViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ActivityRateChargeViewModel) ActivityRateChargeViewModel.ItemModel).ToList

	' With nothing to save, the save, sync and progress steps are skipped, but the after-process
	' hooks below still run.
	If ItemModelList.Count > 0 Then
		AsyncReply = Await DataProxy.UpdateActivityRateChargeModelListAsync(ItemModelList)
		If Not AsyncReply.Success Then
			Return AsyncReply
		End If

		If AsyncReply.Success Then
			' After the batch save, each added or modified item re-reads its lookup model from the
			' server, so lookup-based display values match the stored data.
			For Each fItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
				Dim LKModelReply = Await DataProxy.ActivityRateChargeLookupItemAsync(fItemViewModel.ActivityRateCharge)
				If LKModelReply.Success AndAlso fItemViewModel.LKActivityRateChargeViewModel IsNot Nothing AndAlso LKModelReply.Model IsNot Nothing Then
					fItemViewModel.LKActivityRateChargeViewModel.LKActivityRateChargeModel = LKModelReply.Model
				End If
			Next
		Else
			Return AsyncReply
		End If

		' LKList is a deferred query, so it is evaluated when the loop below runs, against the
		' model states at that moment.
		Dim LKList = From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)

		Dim UpdateList As New List(Of ActivityRateChargeModel)
		Dim DeleteList As New List(Of Guid)
		For Each fItemViewModel In LKList
			' Only items that have a lookup view model with ModifyProperties set take part in the
			' sync. Added or modified ones are copied field by field into a new model. Deleted
			' ones contribute just their key.
			If fItemViewModel.LKActivityRateChargeViewModel IsNot Nothing AndAlso fItemViewModel.LKActivityRateChargeViewModel.ModifyProperties Then
				If fItemViewModel.ItemModel.IsAddedOrModified Then
					Dim NewModel As New ActivityRateChargeModel
					NewModel.ActivityRateCharge = fItemViewModel.ActivityRateCharge
					NewModel.ActivityRate = fItemViewModel.ActivityRate
					NewModel.AcademicYear = fItemViewModel.AcademicYear
					NewModel.Charge = fItemViewModel.Charge
					NewModel.BreakStartCharge = fItemViewModel.BreakStartCharge
					NewModel.DepositCharge = fItemViewModel.DepositCharge
					NewModel.DeliveryCharge = fItemViewModel.DeliveryCharge
					NewModel.Band1UpperLimit = fItemViewModel.Band1UpperLimit
					NewModel.Band2UpperLimit = fItemViewModel.Band2UpperLimit
					NewModel.Band3UpperLimit = fItemViewModel.Band3UpperLimit
					NewModel.Band2Charge = fItemViewModel.Band2Charge
					NewModel.Band3Charge = fItemViewModel.Band3Charge
					NewModel.Band4Charge = fItemViewModel.Band4Charge
					UpdateList.Add(NewModel)
				ElseIf fItemViewModel.ItemModelBase.IsDeleted Then
					DeleteList.Add(fItemViewModel.ActivityRateCharge)
				End If
			End If
		Next
		If UpdateList.Count > 0 Then
			AsyncReply = Await DataProxy.UpdateActivityRateChargeListToSyncAsync(True, UpdateList)
			If Not AsyncReply.Success Then
				Return AsyncReply
			End If
		End If
		If DeleteList.Count > 0 Then
			AsyncReply = Await DataProxy.DeleteActivityRateChargeListToSyncAsync(True, DeleteList)
			If Not AsyncReply.Success Then
				Return AsyncReply
			End If
		End If

		' The after-update hooks select items through WasAddedOrModifiedOrDeleted rather than the
		' pending-change test used before the save.
		For Each fItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
			AsyncReply = Await fItemViewModel.AfterUpdateUserCodeAsync
			If Not AsyncReply.Success Then
				Return AsyncReply
			End If
		Next

		' Progress rises by 1.0 per collection save, not per item.
		If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress = RootViewModel.UpdateProgress + 1.0
	End If
	' If an after-process hook fails, that item's Modified flag is cleared and the method returns.
	' Later items skip their hooks, and no changes are accepted.
	For Each fItemViewModel In VmList
		AsyncReply = Await fItemViewModel.AfterUpdateProcessUserCodeAsync
		If Not AsyncReply.Success Then
			fItemViewModel.Modified = False
			Return AsyncReply
		End If
	Next
	' ToList takes a snapshot, because items are removed from VmList inside the loop. Items still
	' in the Deleted state after AcceptAllChanges are removed from the list.
	For Each fItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
		fItemViewModel.ItemModel.AcceptAllChanges()
		If fItemViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
			VmList.Remove(fItemViewModel)
		End If
	Next

	' The result is the reply of the last step run. An empty list with nothing to save returns the
	' initial default reply.
	Return AsyncReply
End Function

      ''' <summary>
      ''' Runs at most once per LookupsLoaded cycle. A dependency collection only sets the flag,
      ''' because its lookups come from the parent. A failed fetch leaves an empty list rather than
      ''' Nothing, and the method still returns True.
      ''' </summary>
      Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    If Not LookupsLoaded Then
      If Not IsDependancyViewModel Then
        Using DataProxy As New AcademicYearProxy(UseMaster)
          Dim ServerLKModelReply = Await DataProxy.AcademicYearLookupAsync()
          Dim AsyncReply = ServerLKModelReply
          Dim ServerLKModelList As ServerLKModelListReplyContext(Of LKAcademicYearModel) = AsyncReply
          Dim LookupList As New List(Of LKAcademicYearViewModel)
          If ServerLKModelList.Success Then
            For Each Item In ServerLKModelList.ModelList
              LookupList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = Item})
            Next
            AcademicYearLK = LookupList
          Else
            AcademicYearLK = New List(Of LKAcademicYearViewModel)
          End If
          RaisePropertyChanged("AvailableAcademicYearLK")
          RaisePropertyChanged("AcademicYear_DisplayName")
        End Using
      End If
      LookupsLoaded = True
    End If
    Return True
  End Function
  ''' <summary>
  ''' The toolbar is refreshed before the base class handles the change of current item.
  ''' </summary>
  Public Overrides Async Function CurrentListViewModelChangedAsync(ByVal Value As ActivityRateChargeViewModel) As Task(Of Boolean)
    ToolbarCoordinator.RefreshToolbarOnce()
    Return Await MyBase.CurrentListViewModelChangedAsync(Value)
  End Function
End Class

' Holds one ActivityRateCharge record for a bound form, reading each field from ItemModel or, when
' no model is loaded, from the lookup view model created in InitLookupViewModel. Setters write
' into ItemModel, mark the model, the item and (if attached) the parent collection as modified,
' and raise change notifications. GetItem loads lookup lists when the item has no parent
' collection, fetches the record through ActivityRateChargeProxy and then notifies every binding.
' Save runs a chain of checks, hooks and the proxy update, and stops at the first failure, then
' pushes a sync copy through UpdateLKData. The AcademicYear_* read-only properties all resolve
' through AcademicYear_AcademicYearLK, which caches the lookup entry whose ID matches
' AcademicYear.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core

''' <summary>
''' A list item view model. It is tied to an ActivityRateChargeViewModelCollection through
''' ParentCollection, and that collection supplies shared lookup lists and the parent record card.
''' </summary>
Public Class ActivityRateChargeViewModel
Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Constructors"
	''' <summary>
	''' ParentCollection is assigned before the Attach check because adding to vmList goes through
	''' Me.ParentCollection. A detached item still knows its parent but is not in vmList, and its
	''' setters never flag the parent as modified. ViewModelInitialisation runs last.
	''' </summary>
	Public Sub New(ParentCollection As ActivityRateChargeViewModelCollection, Attach As Boolean)
		MyBase.New()
		Me.ParentCollection = ParentCollection
		Me.Attached = Attach

		If Attach Then
			Me.ParentCollection.vmList.Add(Me)
		End If

		ViewModelInitialisation()
	End Sub

	''' <summary>
	''' Resets to the first tab and sets the item type description. The toolbar is built only
	''' outside design mode, so designer instances skip DefineMenuToolBar.
	''' </summary>
	Private Sub ViewModelInitialisation()
		Me.SelectedTabIndex = 0
		Me.ItemTypeDsc = "ActivityRateCharges"
		If Not Bootstrapper.isDesignMode Then
			DefineMenuToolBar()
		End If
	End Sub

	''' <summary>
	''' Left empty, so the call from GetItem after a record loads fetches no linked tables for this
	''' item.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()
	End Sub

	''' <summary>
	''' Creates the lookup view model with an empty model and stores it in LKViewModel.
	''' LKActivityRateChargeViewModel exposes it, and the field getters fall back to it while
	''' ItemModel is Nothing.
	''' </summary>
	Protected Overrides Sub InitLookupViewModel()
		Dim VM = New LKActivityRateChargeViewModel()
		VM.LKActivityRateChargeModel = New LKActivityRateChargeModel()
		LKViewModel = VM
	End Sub

#End Region

#Region "BEGIN Table Fields"
	''' <summary>
	''' Typed view over the base ItemModelBase. The getter converts whatever the base holds to
	''' ActivityRateChargeModel.
	''' </summary>
	Public Property ItemModel() As ActivityRateChargeModel
		Get
			Return MyBase.ItemModelBase
		End Get
		Set(ByVal value As ActivityRateChargeModel)
			MyBase.ItemModelBase = value
		End Set
	End Property


#End Region

#Region "BEGIN Field Properties"
	''' <summary>
	''' The getter tries design mode first, then ItemModel, then the lookup's "ID" column; the
	''' lookup key differs from the property name. The setter reads ItemModel directly, so a model
	''' must be loaded before assigning. The modified flags are set on every assignment; only the
	''' RaisePropertyChanged call depends on ChangePropertyValue reporting a change.
	''' </summary>
	<VSEditor("tblActivityRateCharge", "ActivityRateCharge")>
	Public Property ActivityRateCharge() As Guid
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.ActivityRateCharge
				Else
					If LKActivityRateChargeViewModel IsNot Nothing Then
						Return LKActivityRateChargeViewModel.GetValue(Of Guid)("ID")
					End If
				End If
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Guid)
			' Read before ChangePropertyValue so that PropertyModified receives the value held
			' before this assignment.
			Dim OldValue As Guid = ItemModel.ActivityRateCharge
			If ChangePropertyValue(ItemModel.ActivityRateCharge, Value, "ActivityRateCharge") Then
				RaisePropertyChanged("ActivityRateCharge")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				' Only attached items push the modified state up to the collection.
				Me.ParentCollection.Modified = True
			End If
			Modified = True

			'called if the Valued changed to send message to bound controls to make them check thier Visible State
			PropertyModified("ActivityRateCharge", OldValue, True)
		End Set
	End Property
	''' <summary>
	''' A user-defined label wins. Otherwise the text table is asked for key "ActivityRateCharge",
	''' with the English caption as its default.
	''' </summary>
	Public ReadOnly Property ActivityRateCharge_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("ActivityRateCharge", strValue) Then
				strValue = EnsembleViewModel.GetTextString("ActivityRateCharge", "Activity Rate Charge")
			End If
			Return strValue
		End Get
	End Property
	''' <summary>
	''' User code picks the visibility mode. For this Guid field VisibleIfNonNull gives True in
	''' every view mode, and any unlisted mode hides the field.
	''' </summary>
	Public ReadOnly Property ActivityRateCharge_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRateCharge")
				Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNonNull
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>
	''' Falls back to a fixed prompt when the user-defined tooltip is empty.
	''' </summary>
	Public ReadOnly Property ActivityRateCharge_ToolTip() As String
		Get
			Dim strValue = UserDefinedToolTip("ActivityRateCharge")
			If strValue = "" Then
				strValue = "Enter ActivityRateCharge"
			End If
			Return strValue
		End Get
	End Property
	''' <summary>
	''' Same pattern as ActivityRateCharge, but the lookup fallback reads the "ActivityRate" column.
	''' </summary>
	<VSEditor("tblActivityRateCharge", "ActivityRate")>
	Public Property ActivityRate() As Guid
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.ActivityRate
				Else
					If LKActivityRateChargeViewModel IsNot Nothing Then
						Return LKActivityRateChargeViewModel.GetValue(Of Guid)("ActivityRate")
					End If
				End If
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Guid)
			Dim OldValue As Guid = ItemModel.ActivityRate
			If ChangePropertyValue(ItemModel.ActivityRate, Value, "ActivityRate") Then
				RaisePropertyChanged("ActivityRate")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				Me.ParentCollection.Modified = True
			End If
			Modified = True

			'called if the Valued changed to send message to bound controls to make them check thier Visible State
			PropertyModified("ActivityRate", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property ActivityRate_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("ActivityRate", strValue) Then
				strValue = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
			End If
			Return strValue
		End Get
	End Property
	Public ReadOnly Property ActivityRate_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivityRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNonNull
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property ActivityRate_ToolTip() As String
		Get
			Dim strValue = UserDefinedToolTip("ActivityRate")
			If strValue = "" Then
				strValue = "Enter ActivityRate"
			End If
			Return strValue
		End Get
	End Property
	''' <summary>
	''' Same pattern again, with the lookup fallback reading the "AcademicYear" column.
	''' </summary>
	<VSEditor("tblActivityRateCharge", "AcademicYear")>
	Public Property AcademicYear() As Guid
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.AcademicYear
				Else
					If LKActivityRateChargeViewModel IsNot Nothing Then
						Return LKActivityRateChargeViewModel.GetValue(Of Guid)("AcademicYear")
					End If
				End If
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Guid)
			Dim OldValue As Guid = ItemModel.AcademicYear
			If ChangePropertyValue(ItemModel.AcademicYear, Value, "AcademicYear") Then
				RaisePropertyChanged("AcademicYear")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				Me.ParentCollection.Modified = True
			End If
			Modified = True

			'called if the Valued changed to send message to bound controls to make them check thier Visible State
			PropertyModified("AcademicYear", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property AcademicYear_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("AcademicYear", strValue) Then
				strValue = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
			End If
			Return strValue
		End Get
	End Property
	Public ReadOnly Property AcademicYear_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear")
				Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNonNull
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property AcademicYear_ToolTip() As String
		Get
			Dim strValue = UserDefinedToolTip("AcademicYear")
			If strValue = "" Then
				strValue = "Enter AcademicYear"
			End If
			Return strValue
		End Get
	End Property
	''' <summary>
	''' User formatting wins. Otherwise "{0:c}" formats Charge as currency in the current thread
	''' culture; for example, 12.5 under a British culture becomes "£12.50".
	''' </summary>
	Public ReadOnly Property Charge_Formatted() As String
		Get
			Dim strValue As String = ""
			If Not UserGetFormattedValue("Charge", strValue) Then
				strValue = String.Format("{0:c}", Charge)
			End If
			Return strValue
		End Get
	End Property
	''' <summary>
	''' In design mode the getter returns 1 so the designer shows a number without touching
	''' ItemModel. When ItemModel is Nothing, the getter falls back to the lookup's "Charge" column.
	''' </summary>
	<VSEditor("tblActivityRateCharge", "Charge")>
	Public Property Charge() As Decimal
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.Charge
				Else
					If LKActivityRateChargeViewModel IsNot Nothing Then
						Return LKActivityRateChargeViewModel.GetValue(Of Decimal)("Charge")
					End If
				End If
				Return Nothing
			End If
		End Get
		Set(ByVal Value As Decimal)
			Dim OldValue As Decimal = ItemModel.Charge
			If ChangePropertyValue(ItemModel.Charge, Value, "Charge") Then
				RaisePropertyChanged("Charge")
				' Charge_Formatted is derived from Charge, so its bindings must refresh whenever
				' Charge changes.
				RaisePropertyChanged("Charge_Formatted")
			End If
			ItemModel.MarkAsModified()
			If Attached Then
				Me.ParentCollection.Modified = True
			End If
			Modified = True

			'called if the Valued changed to send message to bound controls to make them check thier Visible State
			PropertyModified("Charge", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property Charge_Label As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("Charge", strValue) Then
				strValue = EnsembleViewModel.GetTextString("Charge", "Charge")
			End If
			Return strValue
		End Get
	End Property
	''' <summary>
	''' In View mode a zero charge is hidden under VisibleIfNonNull. For example, Charge = 0 gives
	''' False in View mode but True in edit mode, so the field can still be filled in.
	''' </summary>
	Public ReadOnly Property Charge_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("Charge")
				Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNonNull
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Me.Charge = 0 Then
							Return False
						End If
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property Charge_ToolTip() As String
		Get
			Dim strValue = UserDefinedToolTip("Charge")
			If strValue = "" Then
				strValue = "Enter Charge"
			End If
			Return strValue
		End Get
	End Property
	''' <summary>
	''' A positive user width is used; a value of 0 or below falls back to 800. UserGetFormWidth is
	''' called twice, once to test the value and once to return it.
	''' </summary>
	Public ReadOnly Property FormWidth() As Integer
		Get
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth()
			Else
				Return 800
			End If
		End Get
	End Property
	''' <summary>
	''' A positive user height is used; otherwise the height is 320.
	''' </summary>
	Public ReadOnly Property FormHeight() As Integer
		Get
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight()
			Else
				Return 320
			End If
		End Get
	End Property
#End Region

#Region "BEGIN Lookup Definitions"
	Private Property vmLK As ObservableCollection(Of ILKActivityRateChargeViewModel)

	''' <summary>
	''' Returns the object stored by InitLookupViewModel, converted to the concrete lookup type.
	''' </summary>
	Public ReadOnly Property LKActivityRateChargeViewModel() As LKActivityRateChargeViewModel
		Get
			Return LKViewModel
		End Get
	End Property
#End Region

#Region "BEGIN Parent Object"
	''' <summary>
	''' The setter also forwards the new collection to the base ParentListCollection, but only when
	''' the value actually changed.
	''' </summary>
	Public Property ParentCollection() As ActivityRateChargeViewModelCollection
		Get
			Return m_ParentCollection
		End Get
		Set(ByVal value As ActivityRateChargeViewModelCollection)
			If MyBase.ChangePropertyValue(Of ActivityRateChargeViewModelCollection)(m_ParentCollection, value) Then
				Me.RaisePropertyChanged("ParentCollection")
				MyBase.ParentListCollection = value
			End If
		End Set
	End Property
	Dim m_ParentCollection As ActivityRateChargeViewModelCollection
#End Region

#Region "BEGIN Security Properties"
	''' <summary>
	''' Nothing while detached. AcademicYear_AcademicYearLK checks this card to see whether the item
	''' sits under an academic year record.
	''' </summary>
	Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			End If
			Return ParentCollection.ParentRecordCardViewModel
		End Get
	End Property
	Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
		Get
			If ParentCollection Is Nothing Then
				Return Nothing
			End If
			Return ParentCollection.ParentContainerViewModel
		End Get
	End Property
#End Region


#Region "LOADLOOKUPS"

	''' <summary>
	''' LookupsLoaded is set before the first await, so a second call made while loading is in
	''' progress returns True at once without loading. Activity rates load first, then academic
	''' years. A failed reply leaves an empty list rather than Nothing. Because of
	''' ConfigureAwait(False), the notifications after each await may be raised off the calling
	''' thread. The function always returns True.
	''' </summary>
	Public Overrides Async Function LoadLookups() As System.Threading.Tasks.Task(Of Boolean)
		If Not LookupsLoaded Then
			LookupsLoaded = True

			Dim dlActivityRate = New ActivityRateProxy()
			Dim ActivityRateSR = Await dlActivityRate.ActivityRateLookupAsync("", False).ConfigureAwait(False)
			Dim ActivityRateList = New List(Of LKActivityRateViewModel)()
			If ActivityRateSR.Success Then
				For Each ActivityRateItem In ActivityRateSR.ModelList
					Dim ActivityRateVM = New LKActivityRateViewModel()
					ActivityRateVM.LKActivityRateModel = ActivityRateItem
					ActivityRateList.Add(ActivityRateVM)
				Next
				ActivityRateLK = ActivityRateList
			Else
				ActivityRateLK = New List(Of LKActivityRateViewModel)()
			End If
			' Raised after the list is assigned, so bound lists re-read the filtered entries and
			' the display text.
			RaisePropertyChanged("AvailableActivityRateLK")
			RaisePropertyChanged("ActivityRate_DisplayName")
			RaisePropertyChanged("ActivityRate_DisplayName")

			Dim dlAcademicYear = New AcademicYearProxy()
			Dim AcademicYearSR = Await dlAcademicYear.AcademicYearLookupAsync("", False).ConfigureAwait(False)
			Dim AcademicYearList = New List(Of LKAcademicYearViewModel)()
			If AcademicYearSR.Success Then
				For Each AcademicYearItem In AcademicYearSR.ModelList
					Dim AcademicYearVM = New LKAcademicYearViewModel()
					AcademicYearVM.LKAcademicYearModel = AcademicYearItem
					AcademicYearList.Add(AcademicYearVM)
				Next
				AcademicYearLK = AcademicYearList
			Else
				AcademicYearLK = New List(Of LKAcademicYearViewModel)()
			End If
			RaisePropertyChanged("AvailableAcademicYearLK")
			RaisePropertyChanged("AcademicYear_DisplayName")
			RaisePropertyChanged("AcademicYear_DisplayName")
		End If
		Return True
	End Function

	''' <summary>
	''' Usable only on a standalone item. When a parent collection is set, the getter throws instead
	''' of deferring to the collection as AcademicYearLK does. The setter raises "ActivityRate" so
	''' the bound selection re-resolves against the new list.
	''' </summary>
	Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Throw New Exception("You cannot refer to ActivityRateLK When using this model with a parent collection")
			End If
			Return m_ActivityRateLK
		End Get
		Set(ByVal Value As List(Of LKActivityRateViewModel))
			If MyBase.ChangePropertyValue(Of List(Of LKActivityRateViewModel))(m_ActivityRateLK, Value) Then
				RaisePropertyChanged("ActivityRate")
			End If
		End Set
	End Property

	Dim m_ActivityRateLK As List(Of LKActivityRateViewModel)
	''' <summary>
	''' A list from the base GetAvailableLK takes precedence. Otherwise the local list is used
	''' without archived entries; for example, three rates with one archived give two. The result is
	''' Nothing if neither source exists.
	''' </summary>
	Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
		Get
			Dim Temp = GetAvailableLK(Of LKActivityRateViewModel)()
			If (Temp IsNot Nothing) Then
				Return Temp.ToList()
			End If
			If ActivityRateLK IsNot Nothing Then
				Return ActivityRateLK.Where(Function(x) x.Archive = False).ToList()
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Child items read the collection's shared list. The setter writes only the local field, so on
	''' a child it does not change what the getter returns.
	''' </summary>
	Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
		Get
			If ParentCollection IsNot Nothing Then
				Return ParentCollection.AcademicYearLK
			End If
			Return m_AcademicYearLK
		End Get
		Set(ByVal Value As List(Of LKAcademicYearViewModel))
			If MyBase.ChangePropertyValue(Of List(Of LKAcademicYearViewModel))(m_AcademicYearLK, Value) Then
				RaisePropertyChanged("AcademicYear")
			End If
		End Set
	End Property

	Dim m_AcademicYearLK As List(Of LKAcademicYearViewModel)
	''' <summary>
	''' Same precedence as AvailableActivityRateLK: the base list first, then the non-archived
	''' academic years.
	''' </summary>
	Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
		Get
			Dim Temp = GetAvailableLK(Of LKAcademicYearViewModel)()
			If (Temp IsNot Nothing) Then
				Return Temp.ToList()
			End If
			If AcademicYearLK IsNot Nothing Then
				Return AcademicYearLK.Where(Function(x) x.Archive = False).ToList()
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Cache of the lookup entry matched by AcademicYear. The getter rebuilds it whenever its ID no
	''' longer matches.
	''' </summary>
	Dim m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
	''' <summary>
	''' The checks run in order. If the parent card is exactly AcademicYearViewModel (a subclass
	''' does not match), its own lookup entry is returned and AcademicYear is ignored. With no list
	''' the result is Nothing. On a cache miss or an ID mismatch, the shared or local list is
	''' scanned, and the cache stays Nothing if no entry matches. For example, if AcademicYear
	''' changes from A to B, the cached entry A is dropped and B is searched for.
	''' </summary>
	Public Property AcademicYear_AcademicYearLK() As LKAcademicYearViewModel
		Get
			If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(AcademicYearViewModel) Then
				Return CType(ParentCollection.ParentRecordCardViewModel, AcademicYearViewModel).LKAcademicYearViewModel
			ElseIf (ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK Is Nothing) Then
				Return Nothing
			ElseIf (ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing) Then
				Return Nothing
			ElseIf (m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> Me.AcademicYear()) Then
				m_AcademicYear_AcademicYearLK = Nothing
				If ParentCollection IsNot Nothing Then
					For Each item In ParentCollection.AcademicYearLK
						If item.ID = Me.AcademicYear() Then
							' Assign found value
							m_AcademicYear_AcademicYearLK = item
							Exit For
						End If
					Next
				Else
					For Each item In AcademicYearLK
						If item.ID = Me.AcademicYear() Then
							' Assign found value
							m_AcademicYear_AcademicYearLK = item
							Exit For
						End If
					Next
				End If
			End If
			Return m_AcademicYear_AcademicYearLK
		End Get
		Set(ByVal Value As LKAcademicYearViewModel)
			' The value is stored even when it is Nothing. Only a non-null entry with a different
			' ID writes AcademicYear, and that setter already flags the model. Assigning Nothing
			' leaves AcademicYear unchanged, so the next read scans the list again.
			m_AcademicYear_AcademicYearLK = Value
			Dim ValueHasChanged As Boolean = (m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso Me.AcademicYear <> m_AcademicYear_AcademicYearLK.ID)
			If ValueHasChanged Then
				Me.AcademicYear = m_AcademicYear_AcademicYearLK.ID

				If Me.Attached Then
					Me.ParentCollection.Modified = True
				Else
					Modified = True
				End If

			End If
		End Set
	End Property

	''' <summary>
	''' Nothing when no lookup entry matches, so the bound text stays empty.
	''' </summary>
	Public ReadOnly Property AcademicYear_DisplayName() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(DisplayName)"
			Else
				Dim Item = Me.AcademicYear_AcademicYearLK()
				If Item Is Nothing Then
					Return Nothing
				End If
				Return Item.DisplayName
			End If
		End Get
	End Property
	''' <summary>
	''' Read from the matched academic year lookup entry, not from this record's table.
	''' </summary>
	<VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
	Public ReadOnly Property AcademicYear_AcademicYearDsc() As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(AcademicYearDsc Value)"
			Else
				Dim Item = Me.AcademicYear_AcademicYearLK()
				If Item Is Nothing Then
					Return Nothing
				End If
				Return Item.AcademicYearDsc
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYear_AcademicYearDsc_Label() As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", strValue) Then
				strValue = EnsembleViewModel.GetTextString("AcademicYearDsc", "Academic Year")
			End If
			Return strValue

		End Get
	End Property

	''' <summary>
	''' In View mode a missing description is hidden. In VB string comparison, Nothing = "" is True,
	''' so both Nothing and an empty string return False.
	''' </summary>
	Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNonNull
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Me.AcademicYear_AcademicYearDsc() = "" Then
							Return False
						End If
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>
	''' Return Nothing in an Integer property yields 0. A missing lookup entry therefore shows 0,
	''' which the matching Visible property hides in View mode.
	''' </summary>
	<VSEditor("tblAcademicYear", "AcademicYearNo")>
	Public ReadOnly Property AcademicYear_AcademicYearNo() As Integer
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				Dim Item = Me.AcademicYear_AcademicYearLK()
				If Item Is Nothing Then
					Return Nothing
				End If
				Return Item.AcademicYearNo
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYear_AcademicYearNo_Label() As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", strValue) Then
				strValue = EnsembleViewModel.GetTextString("AcademicYearNo", "Academic Year No")
			End If
			Return strValue

		End Get
	End Property

	Public ReadOnly Property AcademicYear_AcademicYearNo_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNonNull
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Me.AcademicYear_AcademicYearNo() = 0 Then
							Return False
						End If
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>
	''' Without a matching entry, Return Nothing yields Date.MinValue. The Visible check compares
	''' against that same default.
	''' </summary>
	<VSEditor("tblAcademicYear", "DefaultFirstSession")>
	Public ReadOnly Property AcademicYear_DefaultFirstSession() As Date
		Get
			If Bootstrapper.isDesignMode Then
				Return CDate("01-Jan-2000")
			Else
				Dim Item = Me.AcademicYear_AcademicYearLK()
				If Item Is Nothing Then
					Return Nothing
				End If
				Return Item.DefaultFirstSession
			End If
		End Get
	End Property
	''' <summary>
	''' User formatting wins. Otherwise the date uses the UI culture with a two-digit day, an
	''' abbreviated month name and a two-digit year.
	''' </summary>
	Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted() As String
		Get
			Dim strValue As String = ""
			If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", strValue) Then
				strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_DefaultFirstSession)
			End If
			Return strValue
		End Get
	End Property

	Public ReadOnly Property AcademicYear_DefaultFirstSession_Label() As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", strValue) Then
				strValue = EnsembleViewModel.GetTextString("DefaultFirstSession", "Default First Session")
			End If
			Return strValue

		End Get
	End Property

	Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
				Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNonNull
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Comparing a Date with Nothing tests against Date.MinValue, the value
						' returned when no lookup entry matched.
						If Me.AcademicYear_DefaultFirstSession() = Nothing Then
							Return False
						End If
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>
	''' A missing lookup entry yields 0 for this Byte field. The Visible property shows the field in
	''' every view mode under VisibleIfNonNull.
	''' </summary>
	<VSEditor("tblAcademicYear", "DefaultSessions")>
	Public ReadOnly Property AcademicYear_DefaultSessions() As Byte
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				Dim Item = Me.AcademicYear_AcademicYearLK()
				If Item Is Nothing Then
					Return Nothing
				End If
				Return Item.DefaultSessions
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYear_DefaultSessions_Label() As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("AcademicYear_DefaultSessions", strValue) Then
				strValue = EnsembleViewModel.GetTextString("DefaultSessions", "Default Sessions")
			End If
			Return strValue

		End Get
	End Property

	Public ReadOnly Property AcademicYear_DefaultSessions_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
				Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNonNull
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>
	''' A missing entry yields 0, which AcademicYear_DefaultMaxSessions_Visible hides in View mode.
	''' </summary>
	<VSEditor("tblAcademicYear", "DefaultMaxSessions")>
	Public ReadOnly Property AcademicYear_DefaultMaxSessions() As Integer
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			Else
				Dim Item = Me.AcademicYear_AcademicYearLK()
				If Item Is Nothing Then
					Return Nothing
				End If
				Return Item.DefaultMaxSessions
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYear_DefaultMaxSessions_Label() As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("AcademicYear_DefaultMaxSessions", strValue) Then
				strValue = EnsembleViewModel.GetTextString("DefaultMaxSessions", "Default Max Sessions")
			End If
			Return strValue

		End Get
	End Property

	Public ReadOnly Property AcademicYear_DefaultMaxSessions_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear_DefaultMaxSessions")
				Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNonNull
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Me.AcademicYear_DefaultMaxSessions() = 0 Then
							Return False
						End If
					End If
					Return True
			End Select
			Return False
		End Get
	End Property
	''' <summary>
	''' A missing entry yields False, the default for Boolean.
	''' </summary>
	<VSEditor("tblAcademicYear", "Archive")>
	Public ReadOnly Property AcademicYear_Archive() As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False
			Else
				Dim Item = Me.AcademicYear_AcademicYearLK()
				If Item Is Nothing Then
					Return Nothing
				End If
				Return Item.Archive
			End If
		End Get
	End Property

	Public ReadOnly Property AcademicYear_Archive_Label() As String
		Get
			Dim strValue As String = ""
			If Not UserGetLabelDsc("AcademicYear_Archive", strValue) Then
				strValue = EnsembleViewModel.GetTextString("Archive", "Archive")
			End If
			Return strValue

		End Get
	End Property

	Public ReadOnly Property AcademicYear_Archive_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("AcademicYear_Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNonNull
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

#End Region

#Region "BEGIN Designer Mode Declaration"
	''' <summary>
	''' Builds an attached item, so the constructor adds it to the new empty collection's vmList.
	''' The empty model is assigned straight to ItemModelBase so that the getters have a model to
	''' read.
	''' </summary>
	Public Shared ReadOnly Property ActivityRateChargeViewModel_DesignMode() As ActivityRateChargeViewModel
		Get
			Dim VM As ActivityRateChargeViewModel = New ActivityRateChargeViewModel(New ActivityRateChargeViewModelCollection, True)
			Dim ItemModel = New ActivityRateChargeModel()
			VM.ItemModelBase = ItemModel
			Return VM
		End Get
	End Property
#End Region


#Region "BEGIN Special Code Regions"


	#Region "BEGIN Special and Overriding GET/UPDATE/DELETE Actions"

	''' <summary>
	''' Stores the ID that the parameterless overload reads, then delegates to it.
	''' </summary>
	Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		Me.ID = ID
		Return Await GetItem(IncludeDependantsMask)
	End Function

	''' <summary>
	''' When UpdateRequired says no reload is needed, the method returns a new ServerReplyContext
	''' without fetching. Lookups are loaded only for standalone items, because children use the
	''' collection's lists. A successful reply with no model becomes a failure carrying a not-found
	''' error. A failed reply leaves ItemModel untouched. Modified is cleared last, after
	''' AfterGetItem, so the loaded record starts unmodified whatever the hooks set.
	''' </summary>
	Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) _
		As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)

		Me.IncludeDependantsMask = IncludeDependantsMask

		If Not UpdateRequired() Then
			Return New ServerReplyContext()
		End If

		'Ensure Lookup data is loaded if ViewModel is Parent
		If ParentCollection Is Nothing Then
			Dim LoadResult = LookupsLoaded
			Dim x = Await LoadLookups()
			LookupsLoaded = x
		End If

		BeforeGetItem()

		Dim dl = New ActivityRateChargeProxy()
		Dim SR As ServerModelReplyContext(Of ActivityRateChargeModel) =
				Await dl.GetActivityRateChargeAsync(ID, False)

		' RaisePropertyChanged with an empty name notifies bindings that every property may have
		' changed, which refreshes the derived and lookup-based fields as well.
		If SR.Success Then
			If SR.Model Is Nothing Then
				SR.ResultInformation = ""
				SR.Success = False
				SR.ErrorContext = New ErrorContext($"ActivityRateCharge with ID {ID.ToString()} not found", "", "")
				Return SR.ToServerReplyContext()
			Else
				ItemModel = SR.Model
			End If
			LoadLinkedTables()
			AfterGetItem()
			'Send Notification to Bound and Calculated Fields
			RaisePropertyChanged("")
			'Loaded Complete Record from DB 
			Modified = False
		End If
		Return SR.ToServerReplyContext()

	End Function

	''' <summary>
	''' Each step runs only if the previous one succeeded, and the reply from the first failing step
	''' is returned. The proxy is created only when the update step runs. When the final block is
	''' reached, every earlier step succeeded, so dl is not Nothing when passed to UpdateLKData.
	''' </summary>
	Public Overrides Async Function Save() As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		Dim SR As ServerReplyContext = OKToSave()
		Dim dl As ActivityRateChargeProxy = Nothing
		If SR.Success Then
			SR = Await BeforeUpdateUserCode()
		End If
		If SR.Success Then
			dl = New ActivityRateChargeProxy()
			SR = Await dl.UpdateActivityRateChargeAsync(ItemModel, False)
		End If
		If SR.Success Then
			SR = Await AfterUpdateUserCode()
		End If
		If SR.Success Then
			'Loaded Complete Record from DB 
			Modified = False
			Await UpdateLKData(dl)
		End If
		Return SR
	End Function

	''' <summary>
	''' Sends a sync copy only for records the model reports as added or modified. It sends a delete
	''' by key for deleted ones and does nothing otherwise. The add or modify test is checked first,
	''' so a record that reports both is synced, not deleted.
	''' </summary>
	Public Async Function UpdateLKData(ActivityRateChargeProxy As ActivityRateChargeProxy) As Task

		If Me.ItemModel.WasAddedOrModified() Then

			' The sync model is filled from the view model's properties, which read ItemModel, so
			' it carries the values just saved.
			Dim syncActivityRateCharge As New syncActivityRateChargeModel()
			syncActivityRateCharge.ActivityRateCharge = Me.ActivityRateCharge
			syncActivityRateCharge.ActivityRate = Me.ActivityRate
			syncActivityRateCharge.AcademicYear = Me.AcademicYear
			syncActivityRateCharge.Charge = Me.Charge


			Await ActivityRateChargeProxy.UpdateActivityRateChargeToSyncAsync(True, syncActivityRateCharge, False)

		ElseIf Me.ItemModel.WasDeleted() Then

			Await ActivityRateChargeProxy.DeleteActivityRateChargeToSyncAsync(True, Me.ActivityRateCharge, False)

		End If
	End Function


	#End Region

#End Region

End Class

' Backs the record card for one vision period: it exposes the period's ID, description, from and
' to dates and focus text for binding, each with companion label, visibility, tooltip and
' sometimes formatted-text properties that let user-code hooks override the defaults. Field
' getters read from the loaded ItemModel first and fall back to the lookup view model, so a card
' with only lookup data can still show values. GetItem fetches the full model through
' VisionPeriodProxy and resets the modified state. Save checks the record, runs user hooks around
' the server update, then pushes the change to the sync store and keeps the displayed lookup list
' in step through UpdateLKData.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Threading
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

''' <summary>
''' The field setters write straight into ItemModel, so a model must be loaded through GetItem or
''' assigned before any field is set, SetRecordID included.
''' </summary>
Public Class VisionPeriodViewModel
	Inherits RecordCardBaseViewModel(Of VisionPeriodModel)

#Region "Properties"


	''' <summary>
	''' Getter precedence is design mode, then the full ItemModel, then the "ID" column of the
	''' lookup view model.
	''' </summary>
	<VSEditor("tblVisionPeriod", "VisionPeriod")>
	Public Property VisionPeriod As Guid
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then Return ItemModel.VisionPeriod
			If LKVisionPeriodViewModel IsNot Nothing Then Return LKVisionPeriodViewModel.GetValue(Of Guid)("ID")
		End Get
		Set
			' Read before ChangePropertyValue so PropertyModified receives the value as it was
			' before this assignment.
			Dim oldValue = ItemModel.VisionPeriod
			If ChangePropertyValue(ItemModel.VisionPeriod, Value, "VisionPeriod") Then
				RaisePropertyChanged("VisionPeriod")
			End If
			' Runs whether or not ChangePropertyValue reported a change, so assigning the same
			' value is still passed on for modification tracking.
			PropertyModified("VisionPeriod", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property VisionPeriod_Label As String
		Get
			Dim LabelDsc As String = ""
			' A label from user code wins; otherwise the text comes from the ensemble's text
			' lookup keyed by field name, with the English caption as the default.
			If Not UserGetLabelDsc("VisionPeriod", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("VisionPeriod", "Vision Period")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property VisionPeriod_Visible As Boolean
		Get
			' An explicit Yes or No from user code decides; in every other case the ID field is
			' shown, in list mode and in other modes alike.
			Dim Result = UserCodeCheckVisibility("VisionPeriod")
			Select Case Result
				Case CheckVisibilityEnum.No
					Return False
				Case CheckVisibilityEnum.Yes
					Return True
				Case Else
					If ViewMode = ViewModeEnum.List Then Return True
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionPeriod_ToolTip As String
		Get
			' An empty user tooltip is replaced by the generic "Enter ..." prompt.
			Dim ToolTipInfo As String = UserDefinedToolTip("VisionPeriod")
			If ToolTipInfo = "" Then ToolTipInfo = "Enter VisionPeriod"
			Return ToolTipInfo
		End Get
	End Property

	''' <summary>
	''' The editor attribute caps the description at 100 characters for the tblVisionPeriod column.
	''' </summary>
	<VSEditor("tblVisionPeriod", "VisionPeriodDsc", Maxlength:=100)>
	Public Property VisionPeriodDsc As String
		Get
			If Bootstrapper.isDesignMode Then Return "(VisionPeriodDsc Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.VisionPeriodDsc
			If LKVisionPeriodViewModel IsNot Nothing Then Return LKVisionPeriodViewModel.GetValue(Of String)("VisionPeriodDsc")
		End Get
		Set
			' Assigning Nothing is ignored entirely: the stored description keeps its value and no
			' modification is recorded.
			If Value IsNot Nothing Then
				Dim oldValue = ItemModel.VisionPeriodDsc
				If ChangePropertyValue(ItemModel.VisionPeriodDsc, Value, "VisionPeriodDsc") Then
					RaisePropertyChanged("VisionPeriodDsc")
				End If
				PropertyModified("VisionPeriodDsc", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property VisionPeriodDsc_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("VisionPeriodDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("VisionPeriodDsc", "Vision Period")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
		Get
			Dim Result = UserCodeCheckVisibility("VisionPeriodDsc")
			Select Case Result
				Case CheckVisibilityEnum.No
					Return False
				Case CheckVisibilityEnum.Yes
					Return True
				Case Else
					' In list mode an empty description hides the field; VB string comparison
					' treats Nothing as equal to "", so a missing description is hidden as well.
					If ViewMode = ViewModeEnum.List Then
						If VisionPeriodDsc = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property VisionPeriodDsc_ToolTip As String
		Get
			Dim ToolTipInfo As String = UserDefinedToolTip("VisionPeriodDsc")
			If ToolTipInfo = "" Then ToolTipInfo = "Enter VisionPeriodDsc"
			Return ToolTipInfo
		End Get
	End Property

	Public ReadOnly Property FromDate_Formatted As String
		Get
			Dim bFormatted As String = ""
			' Without a user-supplied format the date is shown as a two-digit day, abbreviated
			' month name and two-digit year, using the current UI culture for the month name.
			If Not UserGetFormattedValue("FromDate", bFormatted) Then bFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
			Return bFormatted
		End Get
	End Property


	<VSEditor("tblVisionPeriod", "FromDate")>
	Public Property FromDate As Date
		Get
			If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
			If ItemModel IsNot Nothing Then Return ItemModel.FromDate
			If LKVisionPeriodViewModel IsNot Nothing Then Return LKVisionPeriodViewModel.GetValue(Of Date)("FromDate")
		End Get
		Set
			Dim oldValue = ItemModel.FromDate
			' The formatted companion is raised too, so any binding to FromDate_Formatted
			' refreshes when the underlying date changes.
			If ChangePropertyValue(ItemModel.FromDate, Value, "FromDate") Then
				RaisePropertyChanged("FromDate")
				RaisePropertyChanged("FromDate_Formatted")
			End If
			PropertyModified("FromDate", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property FromDate_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("FromDate", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("FromDate", "From Date")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property FromDate_Visible As Boolean
		Get
			Dim Result = UserCodeCheckVisibility("FromDate")
			Select Case Result
				Case CheckVisibilityEnum.No
					Return False
				Case CheckVisibilityEnum.Yes
					Return True
				Case Else
					If ViewMode = ViewModeEnum.List Then
						' Comparing a Date to Nothing tests against Date's default value, so an
						' unset from date hides the field in list mode.
						If FromDate = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property FromDate_ToolTip As String
		Get
			Dim ToolTipInfo As String = UserDefinedToolTip("FromDate")
			If ToolTipInfo = "" Then ToolTipInfo = "Enter FromDate"
			Return ToolTipInfo
		End Get
	End Property

	Public ReadOnly Property ToDate_Formatted As String
		Get
			Dim bFormatted As String = ""
			If Not UserGetFormattedValue("ToDate", bFormatted) Then bFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
			Return bFormatted
		End Get
	End Property


	<VSEditor("tblVisionPeriod", "ToDate")>
	Public Property ToDate As Date
		Get
			If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
			If ItemModel IsNot Nothing Then Return ItemModel.ToDate
			If LKVisionPeriodViewModel IsNot Nothing Then Return LKVisionPeriodViewModel.GetValue(Of Date)("ToDate")
		End Get
		Set
			Dim oldValue = ItemModel.ToDate
			If ChangePropertyValue(ItemModel.ToDate, Value, "ToDate") Then
				RaisePropertyChanged("ToDate")
				' Raising ToDate_Formatted alongside ToDate keeps the displayed text in step with
				' the stored date.
				RaisePropertyChanged("ToDate_Formatted")
			End If
			PropertyModified("ToDate", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property ToDate_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("ToDate", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ToDate", "To Date")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property ToDate_Visible As Boolean
		Get
			Dim Result = UserCodeCheckVisibility("ToDate")
			Select Case Result
				Case CheckVisibilityEnum.No
					Return False
				Case CheckVisibilityEnum.Yes
					Return True
				Case Else
					If ViewMode = ViewModeEnum.List Then
						' As with FromDate, a default (unset) to date hides the field only in list
						' mode.
						If ToDate = Nothing Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property ToDate_ToolTip As String
		Get
			Dim ToolTipInfo As String = UserDefinedToolTip("ToDate")
			If ToolTipInfo = "" Then ToolTipInfo = "Enter ToDate"
			Return ToolTipInfo
		End Get
	End Property

	''' <summary>
	''' The editor attribute caps the focus text at 255 characters.
	''' </summary>
	<VSEditor("tblVisionPeriod", "Focus", Maxlength:=255)>
	Public Property Focus As String
		Get
			If Bootstrapper.isDesignMode Then Return "(Focus Value)"
			If ItemModel IsNot Nothing Then Return ItemModel.Focus
			If LKVisionPeriodViewModel IsNot Nothing Then Return LKVisionPeriodViewModel.GetValue(Of String)("Focus")
		End Get
		Set
			' A Nothing value is discarded without touching the model or the modification
			' tracking.
			If Value IsNot Nothing Then
				Dim oldValue = ItemModel.Focus
				If ChangePropertyValue(ItemModel.Focus, Value, "Focus") Then
					RaisePropertyChanged("Focus")
				End If
				PropertyModified("Focus", oldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Focus_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("Focus", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Focus", "Focus")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property Focus_Visible As Boolean
		Get
			Dim Result = UserCodeCheckVisibility("Focus")
			Select Case Result
				Case CheckVisibilityEnum.No
					Return False
				Case CheckVisibilityEnum.Yes
					Return True
				Case Else
					If ViewMode = ViewModeEnum.List Then
						' In list mode an empty or Nothing focus hides the field; outside list
						' mode it stays visible.
						If Focus = "" Then Return False
						Return True
					End If
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property Focus_ToolTip As String
		Get
			Dim ToolTipInfo As String = UserDefinedToolTip("Focus")
			If ToolTipInfo = "" Then ToolTipInfo = "Enter Focus"
			Return ToolTipInfo
		End Get
	End Property

	Public ReadOnly Property AbbrvDsc As String
		Get
			If Bootstrapper.isDesignMode Then Return "AB"
			' A user-supplied abbreviation wins; otherwise the lookup view model's abbreviation is
			' used, or, with no lookup loaded, one derived from DisplayName.
			Dim _AbbrvDsc = GetAbbrv()
			If _AbbrvDsc = "" Then
				If LKViewModel Is Nothing Then
					_AbbrvDsc = GetAbbreviation(DisplayName)
				Else
					_AbbrvDsc = LKViewModel.AbbrvDsc
				End If
			End If
			Return _AbbrvDsc
		End Get
	End Property

	Public ReadOnly Property DisplayName As String
		Get
			' Resolution order: user-supplied name, then the lookup's display name if a lookup is
			' loaded, else the description.
			Dim _DisplayName = GetDisplayName()
			If _DisplayName = "" Then
				If LKViewModel Is Nothing Then
					_DisplayName = IIf(VisionPeriodDsc Is Nothing, "", VisionPeriodDsc)
					' A freshly added record with no description yet shows a placeholder, so the
					' card title is never blank while adding.
					If _DisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
						_DisplayName = "Adding New Record"
					End If
				Else
					_DisplayName = LKViewModel.DisplayName
				End If
			End If
			Return _DisplayName
		End Get
	End Property

	Public ReadOnly Property FormWidth As Integer
		Get
			' Only a positive user width replaces the 800 default; zero or a negative value falls
			' through.
			If UserGetFormWidth() > 0 Then
				Return UserGetFormWidth()
			End If
			Return 800
		End Get
	End Property

	Public ReadOnly Property FormHeight As Integer
		Get
			' Only a positive user height replaces the 380 default.
			If UserGetFormHeight() > 0 Then
				Return UserGetFormHeight()
			End If
			Return 380
		End Get
	End Property

	Private Property vmLK() As ObservableCollection(Of ILKVisionPeriodViewModel)

	Public ReadOnly Property LKVisionPeriodViewModel As LKVisionPeriodViewModel
		Get
			' CType throws InvalidCastException if LKViewModel holds some other lookup type;
			' Nothing passes through as Nothing.
			Return CType(LKViewModel, LKVisionPeriodViewModel)
		End Get
	End Property

#End Region

#Region "Constructors"


	''' <summary>
	''' Used by the design-mode factory below, which fills in the models itself.
	''' </summary>
	Public Sub New()
	End Sub

	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel
		' With no explicit view model the parent record card also serves as the parent view model.
		If ViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ViewModel
	End Sub

#End Region

#Region "Code Manager"


	''' <summary>
	''' There are no lookup values to set for this record, so this always reports success.
	''' </summary>
	Protected Overrides Function SetLookupValues() As Boolean
		Dim ReturnValue As Boolean = True
		Return ReturnValue
	End Function


	Protected Overrides Sub ClearDependencyLists()
	End Sub

	''' <summary>
	''' No linked tables are loaded, although GetItem still calls this after each fetch.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()
	End Sub


	Public Overrides Sub SetRecordID(ID As Guid)
		' Goes through the property setter, so change notification and modification tracking apply
		' and ItemModel must already exist.
		VisionPeriod = ID
	End Sub

#End Region

#Region "Design Mode"


	Public Shared ReadOnly Property VisionPeriodViewModel_DesignMode As VisionPeriodViewModel
		Get
			' Gives the designer an instance with empty item and lookup models; the getters
			' short-circuit on design mode anyway.
			Dim viewModel = New VisionPeriodViewModel()
			viewModel.ItemModel = New VisionPeriodModel()
			viewModel.LKViewModel = New LKVisionPeriodViewModel() With {.LKVisionPeriodModel = New LKVisionPeriodModel()}
			Return viewModel
		End Get
	End Property


#End Region

#Region "Public Methods"

#End Region

#Region "Overrides"


	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' Stores the ID first because the parameterless overload fetches by Me.ID.
		Me.ID = ID
		Dim ServerReplyContext = Await GetItem(IncludeDependantsMask)
		Return ServerReplyContext
	End Function

	''' <summary>
	''' Flow: record the dependants mask, stop early when UpdateRequired says no refresh is needed,
	''' load lookups, run BeforeGetItem, then fetch the record through the proxy.
	''' </summary>
	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Dim ServerModelReplyContext As ServerModelReplyContext(Of VisionPeriodModel)
		Me.IncludeDependantsMask = IncludeDependantsMask
		If UpdateRequired() = False Then Return New ServerReplyContext
		LookupsLoaded = Await LoadLookups()
		BeforeGetItem()
		Dim proxy = New VisionPeriodProxy()
		ServerModelReplyContext = Await proxy.GetVisionPeriodAsync(ID, False)
		If ServerModelReplyContext.Success Then
			' A successful call with no model is turned into a failure carrying a not-found error,
			' so callers only need to check Success.
			If (ServerModelReplyContext.Model Is Nothing) Then
				ServerModelReplyContext.ResultInformation = $""
				ServerModelReplyContext.Success = False
				ServerModelReplyContext.ErrorContext = New ErrorContext($"VisionPeriod with ID {ID} not found", "", "")
				Return ServerModelReplyContext.ToServerReplyContext
			End If
			ItemModel = ServerModelReplyContext.Model
			LoadLinkedTables()
			AfterGetItem()
			' Tell property holders that something has changed
			RaisePropertyChanged("")
			' Cleared last, after the model swap, LoadLinkedTables and AfterGetItem, so a fresh
			' load never counts as an unsaved edit.
			Modified = False
		End If
		Return ServerModelReplyContext.ToServerReplyContext
	End Function


	Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
		Dim ServerModelListReplyContext As ServerLKModelReplyContext(Of LKVisionPeriodModel)
		' Does nothing when a lookup model is already loaded; otherwise fetches the lookup row for
		' Me.ID.
		If LKViewModel IsNot Nothing Then Return New ServerReplyContext
		Using proxy As New VisionPeriodProxy()
			ServerModelListReplyContext = Await proxy.VisionPeriodLookupItemAsync(Me.ID, False)
			If ServerModelListReplyContext.Success Then
				LKViewModel = New LKVisionPeriodViewModel With {.LKVisionPeriodModel = ServerModelListReplyContext.Model}
				Await LoadLookups()
			End If
			' The reply is returned on failure too, leaving LKViewModel unset in that case; the
			' Using block disposes the proxy afterwards.
			Return ServerModelListReplyContext
		End Using
	End Function

	Public Overrides Async Function Save() As Task(Of ServerReplyContext)
		Dim ServerReplyContext As ServerReplyContext
		Dim proxy As VisionPeriodProxy
		' Nothing is sent unless OKToSave succeeds; once it does, StartScreenUpdate and
		' EndScreenUpdate bracket the rest even when a user hook fails.
		ServerReplyContext = OKToSave()
		If ServerReplyContext.Success Then
			StartScreenUpdate($"Updating {DisplayName}", 0)
			ServerReplyContext = Await BeforeUpdateUserCode()
			If ServerReplyContext.Success Then
				proxy = New VisionPeriodProxy()
				With ItemModel
					' The server is called only for an added, modified or deleted model; an
					' unchanged record returns the reply from BeforeUpdateUserCode.
					If ItemModel.IsAddedOrModifiedOrDeleted Then
						' UpdateStages is raised before the call and UpdateProgress after it,
						' driving the progress display for this single stage.
						UpdateStages += 1
						ServerReplyContext = Await proxy.UpdateVisionPeriodAsync(ItemModel, False)
						UpdateProgress += 1
						If ServerReplyContext.Success Then
							Dim VisionPeriodLKViewModelCollection As LKVisionPeriodViewModelCollection = Nothing
							' The console's current collection is used only when it holds vision
							' periods; otherwise it stays Nothing and UpdateLKData skips list
							' maintenance.
							If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKVisionPeriodViewModelCollection Then
								VisionPeriodLKViewModelCollection = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKVisionPeriodViewModelCollection)
							End If
							ServerReplyContext = Await AfterUpdateUserCode()
							If ServerReplyContext.Success Then
								' After AfterUpdateUserCode succeeds the record is marked clean,
								' the sync store and list are updated, and the lookup binding is
								' refreshed.
								Modified = False
								Await UpdateLKData(proxy, VisionPeriodLKViewModelCollection)
								If VisionPeriodLKViewModelCollection IsNot Nothing Then
									VisionPeriodLKViewModelCollection.RefreshLookupList()
								End If
								RaisePropertyChanged("LKViewModel")
								' Accepted last, after UpdateLKData has read the model's added,
								' modified and deleted state.
								ItemModel.AcceptAllChanges()
							End If
						End If
					End If
				End With
			End If
			EndScreenUpdate()
		End If
		Return ServerReplyContext
	End Function


	''' <summary>
	''' For an added or modified record, pushes a sync copy built from the current property values,
	''' then re-reads the lookup row to append it to, or replace it in, the displayed list; for a
	''' deleted record, removes the list entry and sends a sync delete.
	''' </summary>
	Public Async Function UpdateLKData(VisionPeriodProxy As VisionPeriodProxy, LKVisionPeriodViewModelCollection As LKVisionPeriodViewModelCollection) As Task
		Dim ServerLKModelReplyContext As ServerLKModelReplyContext(Of LKVisionPeriodModel)
		Dim lk As LKVisionPeriodViewModel
		If ItemModel.WasAddedOrModified Then
			Dim syncVisionPeriod As syncVisionPeriodModel = New syncVisionPeriodModel With {
			.VisionPeriod = VisionPeriod,
			.VisionPeriodDsc = VisionPeriodDsc,
			.FromDate = FromDate,
			.ToDate = ToDate,
			.Focus = Focus,
			.Archive = Archive
			}
			Await VisionPeriodProxy.UpdateVisionPeriodToSyncAsync(True, syncVisionPeriod, False)
			If LKVisionPeriodViewModelCollection IsNot Nothing Then
				ServerLKModelReplyContext = Await VisionPeriodProxy.VisionPeriodLookupItemAsync(VisionPeriod, False)
				If ServerLKModelReplyContext.Success Then
					If ServerLKModelReplyContext.Model IsNot Nothing Then
						Dim lkm = ServerLKModelReplyContext.Model
						' A new record is appended only when the collection's vmLK list exists; an
						' edited one has its lookup model swapped in place, matched by ID.
						If ItemModel.WasAdded Then
							If LKVisionPeriodViewModelCollection.vmLK Is Nothing = False Then
								LKVisionPeriodViewModelCollection.vmLK.Add(New LKVisionPeriodViewModel With {.LKVisionPeriodModel = lkm})
							End If
						Else
							lk = LKVisionPeriodViewModelCollection.vmLK.Where(Function(item) item.ID = VisionPeriod).FirstOrDefault()
							If lk IsNot Nothing Then
								lk.LKVisionPeriodModel = lkm
							End If
						End If
					End If
				End If
			End If
		ElseIf ItemModel.WasDeleted Then
			Dim lk2 As LKVisionPeriodViewModel = Nothing
			Dim LKVPVM As LKVisionPeriodModel
			If LKVisionPeriodViewModelCollection IsNot Nothing Then
				' The entry is found by this record's ID before the delete is sent to the sync
				' store.
				lk2 = LKVisionPeriodViewModelCollection.vmLK.Where(Function(lk3) lk3.ID = Me.VisionPeriod).FirstOrDefault()
				If lk2 IsNot Nothing Then LKVPVM = lk2.LKVisionPeriodModel
				LKVisionPeriodViewModelCollection.vmLK.Remove(lk2)
			End If
			Await VisionPeriodProxy.DeleteVisionPeriodToSyncAsync(True, VisionPeriod, False)
		End If
	End Function
	''' <summary>
	''' Variant without a displayed list: only the sync store is updated or told of the deletion.
	''' </summary>
	Public Async Function UpdateLKData(VisionPeriodProxy As VisionPeriodProxy) As Task
		If ItemModel.WasAddedOrModified Then
			Dim syncVisionPeriod As syncVisionPeriodModel = New syncVisionPeriodModel With {
			.VisionPeriod = VisionPeriod,
			.VisionPeriodDsc = VisionPeriodDsc,
			.FromDate = FromDate,
			.ToDate = ToDate,
			.Focus = Focus,
			.Archive = Archive
			}
			Await VisionPeriodProxy.UpdateVisionPeriodToSyncAsync(True, syncVisionPeriod, False)
		ElseIf ItemModel.WasDeleted Then
			Await VisionPeriodProxy.DeleteVisionPeriodToSyncAsync(True, VisionPeriod, False)
		End If
	End Function

	''' <summary>
	''' There are no lookups to fetch, so this just flags them loaded and returns an already
	''' completed True.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		LookupsLoaded = True
		Return Await Task.FromResult(True)
	End Function


#End Region

End Class

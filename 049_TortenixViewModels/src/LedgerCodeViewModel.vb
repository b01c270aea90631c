' Backs the record card for a single ledger code. It exposes three fields: the ID, the description
' and the reference. Each reads from the loaded ItemModel, or falls back to the lookup view model
' when no item is loaded. Each field has label, visibility and tooltip companions that consult
' user-code hooks first and then built-in defaults. GetItem fetches the record through
' LedgerCodeProxy. Save validates, runs the before and after user hooks, sends the update, syncs
' the lookup copy and refreshes the console's lookup list. ItemModel must be set before any setter
' runs, and the lookup sync must read the model's added, modified or deleted state before
' AcceptAllChanges is called.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Core.ViewModels
Imports Tortenix.DataProxy
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks

Public Class LedgerCodeViewModel
	Inherits RecordCardBaseViewModel(Of LedgerCodeModel)

#Region "Ensemble View Model Code"

#Region "Generated Properties"

	''' <summary>
	''' The getter checks in this order: a design-mode placeholder, then the loaded ItemModel, then
	''' the lookup's "ID" column, and finally Nothing, which a Guid turns into its default value.
	''' </summary>
	<VSEditor("tblLedgerCode", "LedgerCode")>
	Public Property LedgerCode() As Guid
		Get
			If BootStrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.LedgerCode
				Else
					If LKLedgerCodeViewModel IsNot Nothing Then
						Return LKLedgerCodeViewModel.GetValue(Of Guid)("ID")
					Else
						Return Nothing
					End If
				End If
			End If
		End Get
		Set(value As Guid)
			' The setter needs ItemModel to be set. OldValue is read before ChangePropertyValue,
			' so PropertyModified receives the prior value. PropertyModified runs even when the
			' value did not change.
			Dim NewValue As Guid = value
			Dim OldValue As Guid = ItemModel.LedgerCode
			Dim DataIsChanged As Boolean = ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode")
			If DataIsChanged Then RaisePropertyChanged("LedgerCode")
			PropertyModified("LedgerCode", OldValue, True)
		End Set
	End Property

	''' <summary>
	''' A label override from UserGetLabelDsc wins. Otherwise the text resource is used, with
	''' "Ledger Code" as its default.
	''' </summary>
	Public ReadOnly Property LedgerCode_Label() As String
		Get
			Dim DisplayLabelName As String = ""
			If Not UserGetLabelDsc("LedgerCode", DisplayLabelName) Then
				DisplayLabelName = GetTextString("LedgerCode", "Ledger Code")
			End If
			Return DisplayLabelName
		End Get
	End Property

	''' <summary>
	''' HideAlways gives False and ShowAlways gives True. ShowInViewMode gives True in every view
	''' mode. Any other hook result falls through to False.
	''' </summary>
	Public ReadOnly Property LedgerCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LedgerCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMode
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Brief
							Return True
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' An empty user tooltip falls back to the fixed prompt.
	''' </summary>
	Public ReadOnly Property LedgerCode_ToolTip() As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("LedgerCode")
			If ToolTipText = "" Then
				ToolTipText = "Enter LedgerCode"
			End If
			Return ToolTipText
		End Get
	End Property

	<VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
	Public Property LedgerCodeDsc() As System.String
		Get
			If BootStrapper.isDesignMode Then
				Return "(LedgerCodeDsc Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.LedgerCodeDsc
				Else
					If LKLedgerCodeViewModel IsNot Nothing Then
						Return LKLedgerCodeViewModel.GetValue(Of String)("LedgerCodeDsc")
					Else
						Return Nothing
					End If
				End If
			End If
		End Get
		Set(value As System.String)
			' A Nothing value is ignored, so a cleared binding leaves the model and the modified
			' state untouched.
			If value IsNot Nothing Then
				Dim NewValue As String = value
				Dim OldValue As String = ItemModel.LedgerCodeDsc
				Dim DataIsChanged As Boolean = ChangePropertyValue(ItemModel.LedgerCodeDsc, value, "LedgerCodeDsc")
				If DataIsChanged Then RaisePropertyChanged("LedgerCodeDsc")
				PropertyModified("LedgerCodeDsc", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property LedgerCodeDsc_Label() As String
		Get
			Dim DisplayLabelName As String = ""
			If Not UserGetLabelDsc("LedgerCodeDsc", DisplayLabelName) Then
				DisplayLabelName = GetTextString("LedgerCodeDsc", "Ledger Code")
			End If
			Return DisplayLabelName
		End Get
	End Property

	Public ReadOnly Property LedgerCodeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LedgerCodeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMode
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Brief
							' VB string equality treats Nothing as "", so a null description also
							' hides the field in Brief mode.
							If LedgerCodeDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property LedgerCodeDsc_ToolTip() As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("LedgerCodeDsc")
			If ToolTipText = "" Then
				ToolTipText = "Enter LedgerCodeDsc"
			End If
			Return ToolTipText
		End Get
	End Property

	<VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
	Public Property LedgerCodeRef() As System.String
		Get
			' The getter uses the same order as LedgerCode, taking the lookup's "LedgerCodeRef"
			' column when no item is loaded.
			If BootStrapper.isDesignMode Then
				Return "(LedgerCodeRef Value)"
			Else
				If ItemModel IsNot Nothing Then
					Return ItemModel.LedgerCodeRef
				Else
					If LKLedgerCodeViewModel IsNot Nothing Then
						Return LKLedgerCodeViewModel.GetValue(Of String)("LedgerCodeRef")
					Else
						Return Nothing
					End If
				End If
			End If
		End Get
		Set(value As System.String)
			If value IsNot Nothing Then
				Dim NewValue As String = value
				Dim OldValue As String = ItemModel.LedgerCodeRef
				Dim DataIsChanged As Boolean = ChangePropertyValue(ItemModel.LedgerCodeRef, value, "LedgerCodeRef")
				If DataIsChanged Then RaisePropertyChanged("LedgerCodeRef")
				PropertyModified("LedgerCodeRef", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property LedgerCodeRef_Label() As String
		Get
			Dim DisplayLabelName As String = ""
			If Not UserGetLabelDsc("LedgerCodeRef", DisplayLabelName) Then
				DisplayLabelName = GetTextString("LedgerCodeRef", "Ledger Code Ref")
			End If
			Return DisplayLabelName
		End Get
	End Property

	Public ReadOnly Property LedgerCodeRef_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LedgerCodeRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ShowInViewMode
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Brief
							' In Brief mode the reference is shown only when it is non-empty. All
							' other modes show it.
							If LedgerCodeRef = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property LedgerCodeRef_ToolTip() As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("LedgerCodeRef")
			If ToolTipText = "" Then
				ToolTipText = "Enter LedgerCodeRef"
			End If
			Return ToolTipText
		End Get
	End Property

#End Region

#Region "Generated Display Lookup Properties"

#End Region

#Region "Generated Display Getter"

	''' <summary>
	''' The abbreviation comes from user code first. If that is empty, it comes from DisplayName
	''' when no lookup is loaded, or from the lookup's own abbreviation otherwise.
	''' </summary>
	Public ReadOnly Property AbbrvDsc As String
		Get
			If BootStrapper.isDesignMode Then
				Return "AB"
			End If
			Dim ReturnValue As String = GetAbbrv()
			If ReturnValue = "" Then
				If LKViewModel Is Nothing Then
					ReturnValue = GetAbbreviation(DisplayName)
				Else
					ReturnValue = LKViewModel.AbbrvDsc
				End If
			End If
			Return ReturnValue
		End Get
	End Property

	''' <summary>
	''' The user display name is tried first. Without a lookup, the description is used instead. For
	''' example, a newly added record with an empty description displays "Adding New Record". With a
	''' lookup, the lookup's name is used.
	''' </summary>
	Public ReadOnly Property DisplayName As String
		Get
			Dim ReturnValue As String = GetDisplayName()
			If ReturnValue = "" Then
				If LKViewModel Is Nothing Then
					' The IIf converts a null description to "" so the empty check below works.
					ReturnValue = IIf(LedgerCodeDsc Is Nothing, "", LedgerCodeDsc)
					If ReturnValue = "" _
							AndAlso ItemModel IsNot Nothing _
							AndAlso ItemModel.IsAdded Then
						ReturnValue = "Adding New Record"
					End If
				Else
					ReturnValue = LKViewModel.DisplayName
				End If
			End If
			Return ReturnValue
		End Get
	End Property

	Public ReadOnly Property FormWidth As Integer
		Get
			' Only a positive user value overrides the default. A value of 0 or below yields 800
			' here and 320 for the height.
			If UserGetFormWidth > 0 Then 'if coded in user file
				Return UserGetFormWidth
			End If
			Return 800
		End Get
	End Property

	Public ReadOnly Property FormHeight As Integer
		Get
			If UserGetFormHeight > 0 Then 'if coded in user file
				Return UserGetFormHeight
			End If
			Return 320
		End Get
	End Property

#End Region

#Region "Child Lookup"

	Private Property vmLK As ObservableCollection(Of ILKLedgerCodeViewModel)

	''' <summary>
	''' Typed view of LKViewModel, which the field getters use as their fallback source when
	''' ItemModel is Nothing.
	''' </summary>
	Public ReadOnly Property LKLedgerCodeViewModel As LKLedgerCodeViewModel
		Get
			Return LKViewModel
		End Get
	End Property

#End Region

#Region "Initialise"

	''' <summary>
	''' Used by the design-mode factory below, which sets ItemModel and LKViewModel directly.
	''' </summary>
	Public Sub New()

	End Sub

	Public Sub New(
			ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
			ByVal ParentContainerViewModel As IContainerViewModel,
			Optional ByVal ViewModel As ICommonViewModel = Nothing)

		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel
		' Without an explicit view model, the parent record card also acts as the parent view
		' model.
		If ViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ViewModel
		End If
	End Sub

	''' <summary>
	''' This record has no lookups to resolve, so the method always reports success.
	''' </summary>
	Protected Overrides Function SetLookupValues() As Boolean
		Dim ReturnValue As Boolean = True
		Return ReturnValue
	End Function

	Protected Overrides Sub ClearDependencyLists()
	End Sub

	Protected Overrides Sub LoadLinkedTables()
	End Sub

	''' <summary>
	''' Routes through the LedgerCode setter, so ItemModel must already exist and the change is
	''' recorded through PropertyModified.
	''' </summary>
	Public Overrides Sub SetRecordID(ByVal ID As Guid)
		LedgerCode = ID
	End Sub

	''' <summary>
	''' Builds a view model with an empty item and an empty lookup, so bindings have non-null
	''' sources at design time.
	''' </summary>
	Public Shared ReadOnly Property LedgerCodeViewModel_DesignMode As LedgerCodeViewModel
		Get
			Dim VMLedgerCode As New LedgerCodeViewModel
			VMLedgerCode.ItemModel = New LedgerCodeModel
			Dim VMLK As New LKLedgerCodeViewModel
			VMLK.LKLedgerCodeModel = New LKLedgerCodeModel
			VMLedgerCode.LKViewModel = VMLK
			Return VMLedgerCode
		End Get
	End Property

#End Region

	''' <summary>
	''' Stores the ID for the parameterless overload, which reads it when calling the proxy.
	''' </summary>
	Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.ID = ID
		Return Await GetItem(IncludeDependantsMask:=IncludeDependantsMask)
	End Function

	Public Overrides Async Function GetItem(
			Optional IncludeDependantsMask As Integer = 0) _
			As Task(Of ServerReplyContext)

		Me.IncludeDependantsMask = IncludeDependantsMask 'add specific dependants
		' When UpdateRequired is false, nothing is fetched and a new ServerReplyContext is
		' returned.
		If UpdateRequired() Then
			LookupsLoaded = Await LoadLookups()
			BeforeGetItem()
			Dim DP As New LedgerCodeProxy
			With Await DP.GetLedgerCodeAsync(ID, False)
				If .Success Then
					' The proxy can succeed yet return no model. In that case the reply is turned
					' into a failure with a not-found message.
					If .Model Is Nothing Then
						.ResultInformation = ""
						.Success = False
						.ErrorContext = New ErrorContext($"LedgerCode with ID {ID} not found", "", "")
						Return .ToServerReplyContext
					End If
					ItemModel = .Model
					LoadLinkedTables()

					AfterGetItem()
					' An empty property name signals that every bound property changed. Modified
					' is cleared afterwards, so the change notifications do not leave the card
					' marked dirty.
					RaisePropertyChanged("")
					Modified = False
				End If
				Return .ToServerReplyContext
			End With
		End If
		Return New ServerReplyContext
	End Function

	Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
		' The lookup is fetched only once. A failed reply is returned unchanged, and LKViewModel
		' stays Nothing.
		If LKViewModel Is Nothing Then
			Using DP As New LedgerCodeProxy
				Dim Reply As ServerLKModelReplyContext(Of LKLedgerCodeModel) = Await DP.LedgerCodeLookupItemAsync(ID, False)
				If Reply.Success Then
					LKViewModel = New LKLedgerCodeViewModel With {.LKLedgerCodeModel = Reply.Model}
					Dim LookupSaved As Boolean = Await LoadLookups()
				End If
				Return Reply
			End Using
		End If
		Return New ServerReplyContext
	End Function

#Region "Save Record"

	Public Overrides Async Function Save() As Task(Of ServerReplyContext)

		' The method proceeds only if OKToSave passes. StartScreenUpdate is always paired with
		' EndScreenUpdate on paths that do not throw.
		Dim Reply As ServerReplyContext = OKToSave()
		If Reply.Success Then

			StartScreenUpdate("Updating " & DisplayName, 0)

			Reply = Await BeforeUpdateUserCode()
			If Reply.Success Then
				Dim DP As New LedgerCodeProxy
				' If nothing was added, modified or deleted, no server call is made, and the reply
				' from BeforeUpdateUserCode is returned.
				If ItemModel.IsAddedOrModifiedOrDeleted Then
					' UpdateStages is raised before the call and UpdateProgress after it, so the
					' progress display counts one stage for this update.
					UpdateStages += 1
					Reply = Await DP.UpdateLedgerCodeAsync(ItemModel, False)

					UpdateProgress += 1

					If Reply.Success Then

						Dim LKVMC As LKLedgerCodeViewModelCollection = Nothing
						' The console's collection is used only when it holds ledger code lookups.
						' Otherwise LKVMC stays Nothing and the list refresh is skipped.
						If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKLedgerCodeViewModelCollection Then
							LKVMC = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
						End If

						Reply = Await AfterUpdateUserCode()
						If Reply.Success Then

							' UpdateLKData reads the model's WasAdded, WasModified and WasDeleted
							' state, so AcceptAllChanges is called only after it.
							Modified = False
							Await UpdateLKData(DP, LKVMC)

							If LKVMC IsNot Nothing Then
								LKVMC.RefreshLookupList()
							End If

							RaisePropertyChanged("LKViewModel")

							ItemModel.AcceptAllChanges()
						End If

					End If
				End If
			End If
			EndScreenUpdate()
		End If

		Return Reply
	End Function

	Public Async Function UpdateLKData(ByVal LedgerCodeProxy As LedgerCodeProxy,
			ByVal LKLedgerCodeViewModelCollection As LKLedgerCodeViewModelCollection) As Task
		' For an added or modified record, the three fields and Archive are pushed as a sync
		' model. The lookup row is then re-read from the server, so the list shows the stored
		' values.
		If ItemModel.WasAddedOrModified Then
			Dim sLK As syncLedgerCodeModel
			Dim syncLedgerCode As syncLedgerCodeModel
			sLK = New syncLedgerCodeModel With {
				.LedgerCode = LedgerCode,
				.LedgerCodeDsc = LedgerCodeDsc,
				.LedgerCodeRef = LedgerCodeRef,
				.Archive = Archive
			}
			syncLedgerCode = sLK

			Await LedgerCodeProxy.UpdateLedgerCodeToSyncAsync(True, syncLedgerCode, False)

			If LKLedgerCodeViewModelCollection IsNot Nothing Then
				Dim SR As ServerLKModelReplyContext(Of LKLedgerCodeModel) =
				 Await LedgerCodeProxy.LedgerCodeLookupItemAsync(LedgerCode, False)

				If SR.Success Then
					If SR.Model IsNot Nothing Then
						Dim uModel As LKLedgerCodeModel = SR.Model
						' A new record appends a lookup entry. An existing record replaces the
						' model of the entry whose ID matches LedgerCode, and is skipped when no
						' entry matches.
						If ItemModel.WasAdded Then
							If LKLedgerCodeViewModelCollection.vmLK IsNot Nothing Then
								LKLedgerCodeViewModelCollection.vmLK.Add(
								New LKLedgerCodeViewModel With {
									.LKLedgerCodeModel = uModel
								})
							End If
						Else
							Dim LKItem As LKLedgerCodeViewModel =
									LKLedgerCodeViewModelCollection.vmLK _
									.Where(Function(lk) lk.ID = LedgerCode) _
									.FirstOrDefault
							If LKItem IsNot Nothing Then
								LKItem.LKLedgerCodeModel = uModel
							End If
						End If
					End If
				End If
			End If

		ElseIf ItemModel.WasDeleted Then
			' For a deleted record, the matching entry is removed from the collection before the
			' delete is sent to the sync store.
			Dim LKItem As LKLedgerCodeViewModel = Nothing
			Dim LKLedgerCodeModel As LKLedgerCodeModel
			If LKLedgerCodeViewModelCollection IsNot Nothing Then
				LKItem = LKLedgerCodeViewModelCollection.vmLK _
											.Where(Function(lk) lk.ID = LedgerCode) _
											.FirstOrDefault
				LKLedgerCodeModel = LKItem.LKLedgerCodeModel
				LKLedgerCodeViewModelCollection.vmLK.Remove(LKItem)
			End If
			Await LedgerCodeProxy.DeleteLedgerCodeToSyncAsync(True, LedgerCode, False)
		End If
	End Function

	''' <summary>
	''' Same sync as the overload above, but with no collection to keep in step.
	''' </summary>
	Public Async Function UpdateLKData(ByVal LedgerCodeProxy As LedgerCodeProxy) As Task
		If ItemModel.WasAddedOrModified Then
			Dim sLK As syncLedgerCodeModel
			Dim syncLedgerCode As syncLedgerCodeModel
			sLK = New syncLedgerCodeModel With {
				.LedgerCode = LedgerCode,
				.LedgerCodeDsc = LedgerCodeDsc,
				.LedgerCodeRef = LedgerCodeRef,
				.Archive = Archive
			}
			syncLedgerCode = sLK

			Await LedgerCodeProxy.UpdateLedgerCodeToSyncAsync(True, syncLedgerCode, False)

		ElseIf ItemModel.WasDeleted Then
			Await LedgerCodeProxy.DeleteLedgerCodeToSyncAsync(True, LedgerCode, False)
		End If
	End Function

#End Region

#End Region

#Region "End of Ensemble View Model Code"

	''' <summary>
	''' No lookups exist to load, so the method just marks them loaded and returns a completed True.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		LookupsLoaded = True
		Return Await Task.FromResult(Of Boolean)(True)
	End Function

#End Region

End Class

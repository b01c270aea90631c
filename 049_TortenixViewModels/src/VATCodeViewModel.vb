' Exposes one VAT code record (code, description, rate) for an editing card, each field with
' label, visibility and tooltip companions that user settings in the base class can override.
' Getters read the loaded ItemModel first and fall back to the lookup view model (LKViewModel)
' when no full record is loaded. GetItem fills ItemModel through VATCodeProxy. Save writes it back
' through the same proxy, then UpdateLKData mirrors the change into a sync store and into the
' console's lookup list when that list holds VAT codes. Modified and the model's change state are
' reset only after a successful load or save.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy

Public Class VATCodeViewModel: Inherits RecordCardBaseViewModel (Of VATCodeModel)
#Region "Properties"

	<VSEditor("tblVATCode", "VATCode")> _
	Public Property VATCode() As Guid
		Get
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				Return ItemModel.VATCode
			ElseIf LKVATCodeViewModel IsNot Nothing Then
				Return LKVATCodeViewModel.GetValue(Of Guid)("ID")
			End If
			' Nothing converts to Guid.Empty here, so callers get an empty ID when neither a
			' record nor a lookup is loaded.
			Return Nothing
		End Get
		Set(ByVal value As Guid)
			Dim OldValue As Guid = ItemModel.VATCode
			' OldValue is captured before the change so PropertyModified gets the previous value;
			' PropertyModified runs even when HasChanged is False.
			Dim HasChanged As Boolean = MyBase.ChangePropertyValue(ItemModel.VATCode, value, "VATCode") 
			If HasChanged Then RaisePropertyChanged("VATCode")
			PropertyModified("VATCode", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property VATCode_Label() As String
		Get
			Dim lbl As String = ""
			' A user-defined label wins; otherwise the text resource keyed by the field name is
			' used.
			If Not MyBase.UserGetLabelDsc("VATCode", lbl) Then
				lbl = EnsembleViewModel.GetTextString("VATCode", "VATCode")
			End If
			Return lbl
		End Get
	End Property
	Public ReadOnly Property VATCode_Visible() As Boolean
		Get
			' The user's visibility setting decides. Unknown settings hide the field, and
			' Hide_Conditionally leaves this field visible in every view mode.
			Select Case MyBase.UserCodeCheckVisibility("VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide_Conditionally
					Select Case MyBase.ViewMode 
						Case TortenixCoreEnums.ViewModeEnum.Standard
							Return True
						Case Else
							Return True
					End Select 
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property VATCode_ToolTip() As String
		Get
			Dim tt As String = MyBase.UserDefinedToolTip("VATCode")
			' An empty user tooltip falls back to the fixed "Enter ..." prompt.
			If tt = "" Then tt = "Enter VATCode"
			Return tt
		End Get
	End Property

	<VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)> _
	Public Property VATCodeDsc() As String
		Get
			If Bootstrapper.isDesignMode Then Return "(VATCodeDsc Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.VATCodeDsc
			ElseIf LKVATCodeViewModel IsNot Nothing Then
				Return LKVATCodeViewModel.GetValue(Of String)("VATCodeDsc")
			End If
			Return Nothing
		End Get
		Set(ByVal value As String)
			' Nothing is ignored, so this setter cannot clear the description to Nothing; assign
			' "" instead.
			If value IsNot Nothing Then
				Dim OldValue As String = ItemModel.VATCodeDsc
				Dim HasChanged As Boolean = MyBase.ChangePropertyValue(ItemModel.VATCodeDsc, value, "VATCodeDsc") 
				If HasChanged Then RaisePropertyChanged("VATCodeDsc")
				PropertyModified("VATCodeDsc", OldValue, True)
			End If
		End Set
	End Property
	Public ReadOnly Property VATCodeDsc_Label() As String
		Get
			Dim lbl As String = ""
			If Not MyBase.UserGetLabelDsc("VATCodeDsc", lbl) Then
				lbl = EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
			End If
			Return lbl
		End Get
	End Property
	Public ReadOnly Property VATCodeDsc_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("VATCodeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide_Conditionally
					Select Case MyBase.ViewMode 
						Case TortenixCoreEnums.ViewModeEnum.Standard
							' VB string equality treats Nothing as "", so a missing or empty
							' description hides the field in the standard view only.
							If VATCodeDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select 
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property VATCodeDsc_ToolTip() As String
		Get
			Dim tt As String = MyBase.UserDefinedToolTip("VATCodeDsc")
			If tt = "" Then tt = "Enter VATCodeDsc"
			Return tt
		End Get
	End Property

	<VSEditor("tblVATCode", "VATRate")> _
	Public Property VATRate() As Single
		Get
			If Bootstrapper.isDesignMode Then Return 1
			If ItemModel IsNot Nothing Then
				Return ItemModel.VATRate
			ElseIf LKVATCodeViewModel IsNot Nothing Then
				Return LKVATCodeViewModel.GetValue(Of Single)("VATRate")
			End If
			' Nothing converts to 0 for a Single, so an unloaded record reads as a 0 rate.
			Return Nothing
		End Get
		Set(ByVal value As Single)
			Dim OldValue As Single = ItemModel.VATRate
			Dim HasChanged As Boolean = MyBase.ChangePropertyValue(ItemModel.VATRate, value, "VATRate") 
			If HasChanged Then RaisePropertyChanged("VATRate")
			PropertyModified("VATRate", OldValue, True)
		End Set
	End Property
	Public ReadOnly Property VATRate_Label() As String
		Get
			Dim lbl As String = ""
			If Not MyBase.UserGetLabelDsc("VATRate", lbl) Then
				lbl = EnsembleViewModel.GetTextString("VATRate", "VATRate")
			End If
			Return lbl
		End Get
	End Property
	Public ReadOnly Property VATRate_Visible() As Boolean
		Get
			Select Case MyBase.UserCodeCheckVisibility("VATRate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide_Conditionally
					Select Case MyBase.ViewMode 
						Case TortenixCoreEnums.ViewModeEnum.Standard
							' A rate of exactly 0 hides the field in the standard view; any other
							' view mode always shows it.
							If VATRate = 0 Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select 
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property VATRate_ToolTip() As String
		Get
			Dim tt As String = MyBase.UserDefinedToolTip("VATRate")
			If tt = "" Then tt = "Enter VATRate"
			Return tt
		End Get
	End Property

	Public ReadOnly Property AbbrvDsc() As String
		Get
			If Bootstrapper.isDesignMode Then Return "AB"
			' Fallback order is the user abbreviation, then the lookup's abbreviation, then one
			' derived from DisplayName when no lookup is loaded.
			Dim generatedabbreviation As String = GetAbbrv()
			If generatedabbreviation = "" Then
				If LKViewModel Is Nothing Then
					generatedabbreviation = CoreFunctions.GetAbbreviation(DisplayName)
				Else
					generatedabbreviation = LKViewModel.AbbrvDsc
				End If
			End If
			Return generatedabbreviation
		End Get
	End Property

	Public ReadOnly Property DisplayName() As String
		Get
			Dim dispname As String = GetDisplayName()
			If dispname = "" Then
				If LKViewModel Is Nothing Then
					' The description becomes the display name, with Nothing mapped to "".
					dispname = CoreFunctions.IIf(Of String)(VATCodeDsc Is Nothing, "", VATCodeDsc)
					' A new, unsaved record with no description shows "Adding New Record", e.g. in
					' the title passed to StartScreenUpdate during Save.
					If dispname = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then dispname = "Adding New Record"
				Else
					dispname = LKViewModel.DisplayName
				End If
			End If
			Return dispname
		End Get
	End Property


	Public ReadOnly Property FormWidth As Integer
		Get
			' Only a positive user width is used; 0 or a negative value gives the default 800
			' (height defaults to 320).
			If MyBase.UserGetFormWidth() > 0 Then Return MyBase.UserGetFormWidth()
			Return 800
		End Get
	End Property

	Public ReadOnly Property FormHeight As Integer
		Get
			If MyBase.UserGetFormHeight() > 0 Then Return MyBase.UserGetFormHeight()
			Return 320
		End Get
	End Property

	''' <summary>
	''' Holds lookup view models for this type.
	''' </summary>
	Private Property vmLK As ObservableCollection (Of ILKVATCodeViewModel) 
	Public ReadOnly Property LKVATCodeViewModel() As LKVATCodeViewModel
		Get
			Return LKViewModel
		End Get
	End Property

#End Region
#Region "Constructor"

	Public Sub New()
	End Sub

	''' <summary>
	''' Without an explicit view model, the parent record card also serves as ParentViewModel.
	''' </summary>
	Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
		MyBase.ParentRecordCardViewModel = ParentRecordCardViewModel
		MyBase.ParentContainerViewModel = ParentContainerViewModel
		If ViewModel Is Nothing Then
			MyBase.ParentViewModel = ParentRecordCardViewModel
		Else
			MyBase.ParentViewModel = ViewModel
		End If
	End Sub

#End Region
#Region "Overridable Functions"

	Protected Overrides Function SetLookupValues() As Boolean
		Dim success As Boolean = True
		Return success
	End Function

	Protected Overrides Sub ClearDependencyLists()
	End Sub

	Protected Overrides Sub LoadLinkedTables()
	End Sub

	''' <summary>
	''' Goes through the VATCode setter, so the ID change is tracked like a user edit.
	''' </summary>
	Public Overrides Sub SetRecordID(ByVal ID As Guid)
		Me.VATCode = ID
	End Sub

#End Region
#Region "Sync/Async functions to get and save data"

	Public Overrides Async Function GetItem(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task (Of ServerReplyContext)
		' Stores the ID in the base class before delegating, because the parameterless overload
		' fetches by MyBase.ID.
		Me.ID = ID
		Return Await GetItem(IncludeDependantsMask)
	End Function

	Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is required, an empty reply is returned and nothing is fetched.
		If Not UpdateRequired() Then Return New ServerReplyContext()

		LookupsLoaded = Await LoadLookups()
		BeforeGetItem()
		Dim VATCodeProxy As New DataProxy.VATCodeProxy()
		Dim ModelReply As ServerModelReplyContext(Of VATCodeModel) = Await VATCodeProxy.GetVATCodeAsync(MyBase.ID, False)
		With ModelReply
			If .Success Then
				' A successful call that finds no record is turned into a failed reply carrying a
				' not-found message.
				If .Model Is Nothing Then
					.ResultInformation = ""
					.Success = False
					.ErrorContext = New ErrorContext(String.Format("VATCode with ID {0} not found", ID), "", "")
					Return .ToServerReplyContext()
				Else
					' The order matters. The model is set first, then linked tables and hooks run,
					' then RaisePropertyChanged("") refreshes every binding. Modified is cleared
					' last so the freshly loaded record reads as unmodified.
					ItemModel = .Model
					LoadLinkedTables()
					AfterGetItem()
					RaisePropertyChanged("")
					Modified = False
				End If
			End If
			' On a failed call the proxy's reply is passed through unchanged and ItemModel is
			' kept.
			Return .ToServerReplyContext()
		End With
	End Function

	Public Overrides Async Function GetLookupItem() As Task (Of ServerReplyContext)
		' The lookup is fetched once; later calls return an empty reply while LKViewModel is set.
		If MyBase.LKViewModel Is Nothing Then
			' Using disposes this proxy once the lookup reply has been read.
			Using VATCodeProxy As New Tortenix.DataProxy.VATCodeProxy()
				Dim lkListReply As ServerLKModelReplyContext(Of LKVATCodeModel) = Await VATCodeProxy.VATCodeLookupItemAsync(Me.ID, False)
				With lkListReply
					If .Success Then
						LKViewModel = New LKVATCodeViewModel With {.LKVATCodeModel = lkListReply.Model}
                        Await LoadLookups()
					End If
				End With
				Return lkListReply
			End Using
		End If
		Return New ServerReplyContext()
	End Function

	Public Overrides Async Function Save() As Task (Of ServerReplyContext)
		' The OKToSave check runs before StartScreenUpdate, so a rejected save never opens a
		' screen update.
		Dim ReplyContext As ServerReplyContext = OKToSave()
		If Not ReplyContext.Success Then Return ReplyContext
		StartScreenUpdate("Updating " & DisplayName, 0)
		ReplyContext = Await BeforeUpdateUserCode()
		If ReplyContext.Success Then
			Dim VATCodeProxy As New DataProxy.VATCodeProxy()
			' With no pending add, change or delete, no server call is made and the reply from
			' BeforeUpdateUserCode is returned.
			If ItemModel.IsAddedOrModifiedOrDeleted() Then
				' UpdateStages and UpdateProgress drive the progress display; this save counts as
				' one stage.
				UpdateStages += 1
				ReplyContext = Await VATCodeProxy.UpdateVATCodeAsync(ItemModel, False)
				UpdateProgress += 1
				If ReplyContext.Success Then
                    Dim LKVATCodeViewModelCollection As LKVATCodeViewModelCollection = Nothing
                    ' The console's displayed lookup list is captured only when it holds VAT
                    ' codes; otherwise it stays Nothing and list updates are skipped.
                    If (TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKVATCodeViewModelCollection) Then
                        LKVATCodeViewModelCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                    End If
					ReplyContext = Await AfterUpdateUserCode()
					If ReplyContext.Success Then
						' Modified is cleared only after both the server update and
						' AfterUpdateUserCode succeed.
						Modified = False
                        ' UpdateLKData reads ItemModel's WasAdded/WasModified/WasDeleted state, so
                        ' it runs before AcceptAllChanges.
                        Await UpdateLKData(VATCodeProxy, LKVATCodeViewModelCollection)
                        If Not (LKVATCodeViewModelCollection Is Nothing) Then
                            LKVATCodeViewModelCollection.RefreshLookupList()
                        End If
                        RaisePropertyChanged("LKViewModel")
                        ItemModel.AcceptAllChanges()
                    End If
				End If
			End If
		End If
		' Reached on every path after StartScreenUpdate, including failures, so the screen update
		' is always closed.
		EndScreenUpdate()
		Return ReplyContext
	End Function

	''' <summary>
	''' For an added or changed record, a sync copy is pushed and the lookup row is re-read from the
	''' server. That row is appended to the list for a new record or replaces the matching entry's
	''' model for an edit. For a deleted record, the entry is removed from the list before the sync
	''' copy is deleted.
	''' </summary>
	Public Async Function UpdateLKData(ByVal VATCodeProxy As Tortenix.DataProxy.VATCodeProxy, ByVal LKVATCodeViewModelCollection As LKVATCodeViewModelCollection) As Task
		If ItemModel.WasAddedOrModified() Then
			Dim syncitem As New Tortenix.Models.syncVATCodeModel() With { _
				.VATCode = VATCode, _
				.VATCodeDsc = VATCodeDsc, _
				.VATRate = VATRate, _
				.Archive = Archive}
			Await VATCodeProxy.UpdateVATCodeToSyncAsync(True, syncitem, False)
			If Not LKVATCodeViewModelCollection Is Nothing Then
				' Re-reading the lookup row gives the list the server's view of the record rather
				' than the local fields.
				Dim lkitemreply As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKVATCodeModel) = Await VATCodeProxy.VATCodeLookupItemAsync(VATCode, False)
				If lkitemreply.Success AndAlso lkitemreply.Model IsNot Nothing Then
					Dim newlkitem As Tortenix.Models.LKVATCodeModel = lkitemreply.Model
					If ItemModel.WasAdded() Then
						' A new row is appended only when the list has been created.
						If LKVATCodeViewModelCollection.vmLK IsNot Nothing Then
							LKVATCodeViewModelCollection.vmLK.Add(New LKVATCodeViewModel With {.LKVATCodeModel = newlkitem})
						End If
					Else
						' An edit matches on ID; with no match the list is left unchanged.
						Dim currentlkvm As LKVATCodeViewModel = LKVATCodeViewModelCollection.vmLK.Where(Function(lk) lk.ID = VATCode).FirstOrDefault
						If currentlkvm IsNot Nothing Then currentlkvm.LKVATCodeModel = newlkitem
					End If
				End If
			End If
		ElseIf ItemModel.WasDeleted() Then
			Dim currentlkvm As LKVATCodeViewModel = Nothing
			Dim currentlkmodel As Tortenix.Models.LKVATCodeModel = Nothing
			If Not LKVATCodeViewModelCollection Is Nothing Then
				currentlkvm = LKVATCodeViewModelCollection.vmLK.Where(Function(lk) lk.ID = VATCode).FirstOrDefault
				If currentlkvm IsNot Nothing Then
					currentlkmodel = currentlkvm.LKVATCodeModel
					LKVATCodeViewModelCollection.vmLK.Remove(currentlkvm)
				End If
			End If
			' The sync delete runs even when no lookup list was captured.
			Await VATCodeProxy.DeleteVATCodeToSyncAsync(True, VATCode, False)
		End If
	End Function

	''' <summary>
	''' Same sync push or delete as the overload above, without touching any lookup list.
	''' </summary>
	Public Async Function UpdateLKData(ByVal VATCodeProxy As Tortenix.DataProxy.VATCodeProxy) As Task
		If ItemModel.WasAddedOrModified() Then
			Dim syncitem As New Tortenix.Models.syncVATCodeModel() With { _
				.VATCode = VATCode, _
				.VATCodeDsc = VATCodeDsc, _
				.VATRate = VATRate, _
				.Archive = Archive}
			Await VATCodeProxy.UpdateVATCodeToSyncAsync(True, syncitem, False)
		ElseIf ItemModel.WasDeleted() Then
			Await VATCodeProxy.DeleteVATCodeToSyncAsync(True, VATCode, False)
		End If
	End Function

	Public Overrides Async Function LoadLookups() As Task (Of Boolean)
		' This type has no lookups to load, so it marks them loaded and completes at once with
		' True.
		LookupsLoaded = True
		Return Await Task.FromResult(Of Boolean)(True)
	End Function


#End Region

''' <summary>
''' Builds a design-time instance with empty record and lookup models so designer bindings have
''' values to read.
''' </summary>
Public Shared ReadOnly Property VATCodeViewModel_DesignMode() As VATCodeViewModel
	Get
		Dim imbvm As New VATCodeViewModel()
		imbvm.ItemModel = New VATCodeModel()
		imbvm.LKViewModel = New LKVATCodeViewModel() With { .LKVATCodeModel = New LKVATCodeModel() }
		Return imbvm
	End Get
End Property
End Class

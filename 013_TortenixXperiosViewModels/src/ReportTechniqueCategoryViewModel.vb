' Record-card view model for one report technique category: it exposes the description field with
' its label, visibility and tooltip, and it loads and saves the record through
' ReportTechniqueCategoryProxy. GetItemAsync checks UpdateRequiredAsync, loads lookups, fetches
' the model by ID, then runs the linked-table and after-load hooks before clearing Modified.
' SaveDataAsync wraps the proxy update in before and after user-code hooks. After a successful
' save, UpdateLKDataAsync sends the change to the proxy's sync calls and mirrors it into the
' console's lookup collection when that collection has the matching type. When no ItemModel is
' loaded, the property getters read from the lookup view model instead.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' ReportTechniqueCategoryViewModel view model.
''' </summary>
Partial Public Class ReportTechniqueCategoryViewModel
	Inherits RecordCardBaseViewModel(Of ReportTechniqueCategoryModel)

	''' <summary>
	''' Backing field for ParentExtractViewModel; in this code it is assigned only through
	''' SetParentExtractViewModel.
	''' </summary>
	Private _ParentExtractViewModel As ReportTechniqueCategoryViewModel

	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Root, parent and the ComplexViewModel flag are assigned before InitialiseViewModel runs.
	''' ComplexViewModel defaults to True.
	''' </summary>
	Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
		Me.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = ComplexViewModel
		InitialiseViewModel()
	End Sub
	Private Property ParentExtractViewModel As ReportTechniqueCategoryViewModel
		Get
			Return _ParentExtractViewModel
		End Get
		Set(value As ReportTechniqueCategoryViewModel)
			_ParentExtractViewModel = value
		End Set
	End Property
	''' <summary>
	''' Gets or sets the Category.
	''' </summary>
	''' <remarks>
	''' Maps to Client table column tblReportTechniqueCategory.CategoryDsc varchar[30]
	''' </remarks>
	<VSEditor("tblReportTechniqueCategory", "CategoryDsc", MaxLength:=30)>
	Public Property CategoryDsc As String
		Get
			' Values are looked up in order: a placeholder in the designer, then the loaded
			' ItemModel, then the lookup view model's value fetched by property name, and Nothing
			' if none of these apply.
			If IsDesignMode Then Return "(CategoryDsc Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.CategoryDsc
			ElseIf LKReportTechniqueCategoryViewModel IsNot Nothing Then
				Return LKReportTechniqueCategoryViewModel.GetValue(Of String)(NameOf(CategoryDsc))
			End If

			Return Nothing


		End Get
		Set
			' A Nothing value is ignored, so this setter cannot clear the description, and nothing
			' happens when no ItemModel is loaded. PropertyModified is called even when
			' ChangePropertyValue reports no change.
			If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
				Dim old = ItemModel.CategoryDsc
				If ChangePropertyValue(ItemModel.CategoryDsc, Value, NameOf(CategoryDsc)) Then
					RaisePropertyChanged(NameOf(CategoryDsc))
				End If
				PropertyModified(NameOf(CategoryDsc), old, True)
			End If
		End Set
	End Property
	Public ReadOnly Property CategoryDsc_Label As String
		Get
			Dim label As String = ""
			' A user-defined label takes priority. Otherwise the localised string is used, with
			' "Category" as its default.
			If UserGetLabelDsc(NameOf(CategoryDsc), label) Then
				Return label
			End If
			Return XperiosLanguage.GetLanguageString("CategoryDsc", "Category")
		End Get
	End Property
	Public ReadOnly Property CategoryDsc_Visible As Boolean
		Get
			' An explicit user Show or Hide wins. If visibility is unspecified, Normal view mode
			' hides an empty description (the VB "" comparison also matches Nothing), and every
			' other view mode shows it. Any other enum value falls through to False.
			Select Case UserCodeCheckVisibility(NameOf(CategoryDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Select Case ViewMode
						Case TortenixCoreEnums.ViewModeEnum.Normal
							If CategoryDsc = "" Then
								Return False
							Else
								Return True
							End If
						Case Else
							Return True
					End Select
				Case Else
			End Select
			Return False
		End Get
	End Property
	Public ReadOnly Property CategoryDsc_ToolTip As String
		Get
			Dim ToolTip = UserDefinedToolTip(NameOf(CategoryDsc))
			' The "" comparison is also true for Nothing, so a missing user tooltip falls back to
			' the localised default.
			If ToolTip = "" Then
				ToolTip = XperiosLanguage.GetLanguageString(NameOf(CategoryDsc_ToolTip), "Enter Category")
			End If
			Return ToolTip
		End Get
	End Property

	Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
		' DirectCast throws InvalidCastException if the argument is any other record-card type.
		Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, ReportTechniqueCategoryViewModel)
	End Sub

	Protected Overrides Sub ClearDependencyLists()
	End Sub

	Public Overrides Sub SetRecordID(ID As Guid)
		Me.ReportTechniqueCategory = ID
	End Sub

	''' <summary>
	''' Stores the ID first, because the overload it delegates to reads Me.ID.
	''' </summary>
	Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.ID = ID
		Return Await GetItemAsync(IncludeDependantsMask)
	End Function

	''' <summary>
	''' Gets a ReportTechniqueCategory  ReportTechniqueCategory from the main DM_NET2016 database for ID.
	''' </summary>
	''' <param name="IncludeDependantsMask">Bitmask which indicates whether to fetch any known dependants.</param>
	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is required, a default reply is returned without fetching, and the
		' current ItemModel stays as it is.
		If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
		LookupsLoaded = Await LoadLookupsAsync()
		BeforeGetItem()
		Dim Reply As ServerModelReplyContext(Of ReportTechniqueCategoryModel)
		Using dp As New ReportTechniqueCategoryProxy(UseMaster, False)
			Reply = Await dp.GetReportTechniqueCategoryModelAsync(ID)
			If Reply.Success Then
				' A successful call that returns no model is turned into a failure with a
				' not-found error, so callers only need to check Success.
				If Reply.Model Is Nothing Then
					Reply.ResultInformation = ""
					Reply.Success = False
					Reply.ErrorContext = New ErrorContext($"ReportTechniqueCategory with ID {ID} not found", "", "")
					Return Reply.ToServerReplyContext
				End If
				' ItemModel is assigned before LoadLinkedTablesAsync and AfterGetItemAsync so both
				' see the new record. Modified is cleared last so that loading is not counted as
				' an edit.
				ItemModel = Reply.Model
				Await LoadLinkedTablesAsync()
				Await AfterGetItemAsync()
				Modified = False
			End If
			Return Reply.ToServerReplyContext
		End Using
	End Function
	Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
		' The lookup is cached, so later calls return a default reply without contacting the
		' proxy. ID must already be set for the first fetch.
		If LKViewModel IsNot Nothing Then
			' Already got it.
			Return New ServerReplyContext
		End If
		Dim reply As ServerLKModelReplyContext(Of LKReportTechniqueCategoryModel)
		Using dp As New ReportTechniqueCategoryProxy(UseMaster, False)
			reply = Await dp.ReportTechniqueCategoryLookupItemAsync(ID)
			If reply.Success Then
				LKViewModel = New LKReportTechniqueCategoryViewModel With {.LKReportTechniqueCategoryModel = reply.Model}
				Await LoadLookupsAsync()
			End If
			Return reply
		End Using

	End Function
	''' <summary>
	''' Loads other tables details associated with this ReportTechniqueCategory.
	''' </summary>
	''' <remarks>Call LoadLookupsAsync to make sure any Lookups have been loaded.</remarks>
	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
		Return Await Task.FromResult(New ServerReplyContext)
	End Function

	''' <summary>
	''' Save the ReportTechniqueCategory to table ReportTechniqueCategory.
	''' </summary>
	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
		Dim reply As New ServerReplyContext
		' If the first user-code hook fails, its reply is returned and nothing is saved.
		reply = Await BeforeUpdateProcessUserCodeAsync()
		If reply.Success = False Then
			Return reply
		End If
		Using pr As New ReportTechniqueCategoryProxy(UseMaster, False)
			' When the model has no pending add, edit or delete, the proxy is skipped, and the
			' reply from the first hook carries on to the final step.
			If ItemModel.IsAddedOrModifiedOrDeleted Then
				reply = Await BeforeUpdateUserCodeAsync()
				' UpdateStages and UpdateProgress are incremented around the single proxy call.
				UpdateStages += 1
				reply = Await pr.UpdateReportTechniqueCategoryModelAsync(ItemModel)
				UpdateProgress += 1
				If reply.Success = True Then
					reply = Await AfterUpdateUserCodeAsync()
					If reply.Success Then
						Modified = False
						Dim ltf As LKReportTechniqueCategoryViewModelCollection = Nothing
						' The console's current lookup collection is passed on only when it holds
						' this type. Otherwise ltf stays Nothing and UpdateLKDataAsync only
						' performs the sync calls.
						If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKReportTechniqueCategoryViewModelCollection Then
							ltf = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
						End If
						Await UpdateLKDataAsync(pr, ltf)
						If ltf IsNot Nothing Then
							ltf.RefreshLookupList()
						End If
						RaisePropertyChanged(NameOf(LKViewModel))
						' Called last, because UpdateLKDataAsync chooses its branch from the
						' model's WasAdded, WasAddedOrModified and WasDeleted state.
						ItemModel.AcceptAllChanges()
					End If
				End If
			End If
			If reply.Success Then
				' The result of this hook replaces the reply only when it succeeds. A failure here
				' leaves the earlier reply to be returned.
				Dim lk_reply = Await AfterUpdateProcessUserCodeAsync()
				If lk_reply.Success Then
					reply = lk_reply
				End If
			End If
			Return reply
		End Using
	End Function

	''' <summary>
	''' Update the linked table data on LK table list of LK Data items.
	''' </summary>
	''' <param name="ReportTechniqueCategoryProxy">The already loaded data proxy with potential Linked Data to reload.</param>
	''' <param name="LKReportTechniqueCategoryViewModelCollection">If not nothing the LK viewmodel collection to refresh afterwards.</param>
	Public Async Function UpdateLKDataAsync(ReportTechniqueCategoryProxy As ReportTechniqueCategoryProxy, LKReportTechniqueCategoryViewModelCollection As LKReportTechniqueCategoryViewModelCollection) As Task
		' For an add or edit, a fresh model carrying the ID, description and Archive is sent to
		' the sync update. When a collection is given, the lookup item is reloaded. An added
		' record is appended to the collection and made current, while an edited one has its
		' entry's model replaced after matching by ID.
		If ItemModel.WasAddedOrModified Then
			Dim new_lk_m = New ReportTechniqueCategoryModel With {
						.ReportTechniqueCategory = ReportTechniqueCategory,
						.CategoryDsc = CategoryDsc
					}
			new_lk_m.Archive = Archive
			Dim reply = Await ReportTechniqueCategoryProxy.UpdateReportTechniqueCategoryToSyncAsync(True, new_lk_m)
			If LKReportTechniqueCategoryViewModelCollection IsNot Nothing Then
				Dim lkr_reply = Await ReportTechniqueCategoryProxy.ReportTechniqueCategoryLookupItemAsync(ReportTechniqueCategory)
				If lkr_reply.Success AndAlso lkr_reply.Model IsNot Nothing Then
					Dim new_lk_model = lkr_reply.Model
					If ItemModel.WasAdded Then
						' Exits early when the collection has no VMLK list, so no entry is added.
						If LKReportTechniqueCategoryViewModelCollection.VMLK Is Nothing Then
							Exit Function
						End If
						Dim new_lkvm = New LKReportTechniqueCategoryViewModel With {.LKReportTechniqueCategoryModel = new_lk_model}
						LKReportTechniqueCategoryViewModelCollection.VMLK.Add(new_lkvm)
						Await LKReportTechniqueCategoryViewModelCollection.SetCurrentLKViewModelAsync(new_lkvm)
					Else ' It was modified!
						If LKReportTechniqueCategoryViewModelCollection Is Nothing OrElse LKReportTechniqueCategoryViewModelCollection.VMLK Is Nothing Then
							Exit Function
						End If
						' If the edited record has no entry in the list, FirstOrDefault returns
						' Nothing and the list is left unchanged.
						Dim LKViewModel = LKReportTechniqueCategoryViewModelCollection.VMLK.Where(Function(x As LKReportTechniqueCategoryViewModel) x.ID = ReportTechniqueCategory).FirstOrDefault
						If LKViewModel IsNot Nothing Then
							' LK record has been updated
							LKViewModel.LKReportTechniqueCategoryModel = new_lk_model
						End If
					End If
				End If
			End If
		ElseIf ItemModel.WasDeleted Then
			' For a delete, the matching entry is removed from the collection. The current item is
			' then cleared if the filtered list is empty, or the selection is reset to -1
			' otherwise. The sync delete runs whether or not a collection was given.
			Dim lkvm As LKReportTechniqueCategoryViewModel = Nothing
			If LKReportTechniqueCategoryViewModelCollection IsNot Nothing Then
				lkvm = LKReportTechniqueCategoryViewModelCollection.VMLK.Where(Function(x As LKReportTechniqueCategoryViewModel) x.ID = ReportTechniqueCategory).FirstOrDefault
				Dim lkm = lkvm.LKReportTechniqueCategoryModel
				LKReportTechniqueCategoryViewModelCollection.VMLK.Remove(lkvm)
				If LKReportTechniqueCategoryViewModelCollection.VMFilteredLK.Count = 0 Then
					Await LKReportTechniqueCategoryViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
				Else
					Await LKReportTechniqueCategoryViewModelCollection.SetSelectedAsync(-1)
				End If

			End If
			Dim Reply = Await ReportTechniqueCategoryProxy.DeleteReportTechniqueCategoryToSyncAsync(True, ReportTechniqueCategory)
		End If
	End Function

	''' <summary>
	''' Update the linked table data on LK table.
	''' </summary>
	''' <param name="ReportTechniqueCategoryProxy">The already loaded data proxy with potential Linked Data to reload.</param>
	Public Async Function UpdateLKDataAsync(ReportTechniqueCategoryProxy As ReportTechniqueCategoryProxy) As Task
		If ItemModel.WasAddedOrModified Then
			Dim new_lk_m = New ReportTechniqueCategoryModel With {
						.ReportTechniqueCategory = ReportTechniqueCategory,
						.CategoryDsc = CategoryDsc
					}
			new_lk_m.Archive = Archive
			Dim reply = Await ReportTechniqueCategoryProxy.UpdateReportTechniqueCategoryToSyncAsync(True, new_lk_m)
		ElseIf ItemModel.WasDeleted Then
			Dim Reply = Await ReportTechniqueCategoryProxy.DeleteReportTechniqueCategoryToSyncAsync(True, ReportTechniqueCategory)
		End If
	End Function

	''' <summary>
	''' This view model has no lookups, so it only marks LookupsLoaded and returns True. That value
	''' is the one GetItemAsync stores.
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		' Load any Lookups from this view model here. 
		LookupsLoaded = True
		Return Await Task.FromResult(True)
	End Function

End Class
